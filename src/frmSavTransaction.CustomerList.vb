' When a row of the customer list cusflx is selected or confirmed with Enter, the code reads the
' customer code from the row's seventh column and fetches that customer. It then rebuilds LstAdd,
' with the name as its only column header and each non-blank address line as an item, and loads
' the customer's photo or a default picture. It also sets the shared SMSSendYN, CustEmailID,
' PICTPATH and R fields. Enter then fills CboSavNo with that customer's open savings numbers,
' hides the list and moves focus to the combo. Escape hides the list and returns focus to TxtName.
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListViewItem
Imports OBVITO.conset
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' e.IsSelected is not checked, so this runs for the item losing selection as well as the one
    ''' gaining it. Each call redraws the panel for e.ItemIndex.
    ''' </summary>
    Private Sub cusflx_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles cusflx.ItemSelectionChanged
        Dim MyData As SqlDataReader = Nothing
        Dim strValue As String
        Dim Add As String = ""
        ' And does not short-circuit, so both tests always run. A blank name or a code that Val
        ' reads as zero falls to the default picture. Val("abc") gives 0, while Val("12A") gives
        ' 12.
        If Not Trim(cusflx.Items(e.ItemIndex).SubItems(1).Text) = "" And Val(cusflx.Items(e.ItemIndex).SubItems(6).Text) > 0 Then
            With LstAdd
                ' Items.Clear removes the rows and Clear also removes the columns, so the previous
                ' customer's header cannot remain.
                .Items.Clear()
                .Clear()
                PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                ' The code goes into the query as a number, so "0045" becomes 45.
                MyData = SKDATA("select * from Customer where cuscode=" & Val(cusflx.Items(e.ItemIndex).SubItems(6).Text) & "", MainCon)
                ' R counts the rows read. If it is still zero after the loop, no customer matched.
                R = 0
                Do While MyData.Read
                    ' The list is cleared on each row, so only the last row read stays on screen
                    ' when several rows share a code.
                    .Clear()
                    .Columns.Add(IIf(MyData.Item("cusname") & "" = "", "", MyData.Item("cusname")), 500, HorizontalAlignment.Left)
                    ' Concatenating "" turns DBNull into an empty string. Blank fields are
                    ' skipped, so the list shows only filled lines, in this fixed order.
                    Add = "" : Add = IIf(MyData.Item("sof") & "" = "", "", MyData.Item("sof"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("cof") & "" = "", "", MyData.Item("cof"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("doorno") & "" = "", "", MyData.Item("doorno"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("add1") & "" = "", "", MyData.Item("add1"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("add2") & "" = "", "", MyData.Item("add2"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("add3") & "" = "", "", MyData.Item("add3"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("area") & "" = "", "", MyData.Item("area"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    ' City and pincode share one line, joined by three spaces. If both are empty,
                    ' Trim leaves "" and the line is skipped. "" plus "   600001" trims to
                    ' "600001".
                    Add = "" : Add = IIf(MyData.Item("city") & "" = "", "", MyData.Item("city")) & "   " & IIf(MyData.Item("pincode") & "" = "", "", MyData.Item("pincode"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    Add = "" : Add = IIf(MyData.Item("phone") & "" = "", "", MyData.Item("phone"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    ' Sending defaults to on. Only a stored "n" or "N", after trimming, turns it
                    ' off.
                    SMSSendYN = True
                    Add = "" : Add = IIf(MyData.Item("sms") & "" = "", "", MyData.Item("sms"))
                    If UCase(Trim(Add)) = "N" Then SMSSendYN = False
                    Add = "" : Add = IIf(MyData.Item("cell") & "" = "", "", MyData.Item("cell"))
                    If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                    ' The address is reset first, so a customer without one does not inherit the
                    ' previous customer's email.
                    CustEmailID = ""
                    Add = "" : Add = IIf(MyData.Item("Email") & "" = "", "", MyData.Item("Email"))
                    If Not Trim(Add) = "" Then CustEmailID = Trim(Add)
                    strValue = ""
                    ' DBNull is tested before the assignment to a String.
                    If Not MyData.Item("pictpath") Is System.DBNull.Value Then
                        strValue = MyData.Item("pictpath")
                        ' Dir returns an empty string when the file is absent. A missing or blank
                        ' picture name therefore falls back to sksun.jpg in SKCurDir.
                        If Trim(strValue) <> "" AndAlso Not Dir(PICTPATH & "\" & strValue) = "" Then
                            PhotoPicture.Load(PICTPATH & "/" & strValue)
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                    R = R + 1
                Loop
                If R = 0 Then
                    MsgBox("Party Name Invalid")
                End If
            End With
        Else
            ' The default picture is shown when the row has no name or a zero code.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        End If
    End Sub
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        Dim MyData As SqlDataReader = Nothing
        Dim strValue As String
        Dim Add As String = ""
        ' Only the first selected item is used, and only when at least one is selected.
        If e.KeyCode = Keys.Enter AndAlso cusflx.SelectedItems.Count > 0 Then
            If Not Trim(cusflx.SelectedItems(0).SubItems(1).Text) = "" And Val(cusflx.SelectedItems(0).SubItems(6).Text) > 0 Then
                ' These are the same lookup and display steps as in cusflx_ItemSelectionChanged,
                ' taken from SelectedItems(0).
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                    MyData = SKDATA("select * from Customer where cuscode=" & Val(cusflx.SelectedItems(0).SubItems(6).Text) & "", MainCon)
                    R = 0
                    Do While MyData.Read
                        .Clear()
                        .Columns.Add(IIf(MyData.Item("cusname") & "" = "", "", MyData.Item("cusname")), 500, HorizontalAlignment.Left)
                        Add = "" : Add = IIf(MyData.Item("sof") & "" = "", "", MyData.Item("sof"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("cof") & "" = "", "", MyData.Item("cof"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("doorno") & "" = "", "", MyData.Item("doorno"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("add1") & "" = "", "", MyData.Item("add1"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("add2") & "" = "", "", MyData.Item("add2"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("add3") & "" = "", "", MyData.Item("add3"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("area") & "" = "", "", MyData.Item("area"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("city") & "" = "", "", MyData.Item("city")) & "   " & IIf(MyData.Item("pincode") & "" = "", "", MyData.Item("pincode"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        Add = "" : Add = IIf(MyData.Item("phone") & "" = "", "", MyData.Item("phone"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        SMSSendYN = True
                        Add = "" : Add = IIf(MyData.Item("sms") & "" = "", "", MyData.Item("sms"))
                        If UCase(Trim(Add)) = "N" Then SMSSendYN = False
                        Add = "" : Add = IIf(MyData.Item("cell") & "" = "", "", MyData.Item("cell"))
                        If Not Trim(Add) = "" Then .Items.Add(Trim(Add))
                        CustEmailID = ""
                        Add = "" : Add = IIf(MyData.Item("Email") & "" = "", "", MyData.Item("Email"))
                        If Not Trim(Add) = "" Then CustEmailID = Trim(Add)
                        strValue = ""
                        If Not MyData.Item("pictpath") Is System.DBNull.Value Then
                            strValue = MyData.Item("pictpath")
                            If Trim(strValue) <> "" AndAlso Not Dir(PICTPATH & "\" & strValue) = "" Then
                                PhotoPicture.Load(PICTPATH & "/" & strValue)
                            Else
                                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If
                        R = R + 1
                    Loop
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    Else
                        ' R is reset before the savings numbers are loaded.
                        R = 0
                        ' A separate connection is opened on TranStr just for this fill and closed
                        ' once the combo is bound.
                        Dim SavCon As New SqlConnection
                        SavCon.ConnectionString = TranStr
                        SavCon.Open()
                        ' Accounts are listed only when neither closed nor de is 'Y'. isnull keeps
                        ' rows where those columns are NULL. Distinct with order by lists each
                        ' SavNo once, in ascending order.
                        Dim DaCbo As New SqlDataAdapter("select Distinct SavNo from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and CusCode=" & Val(cusflx.SelectedItems(0).SubItems(6).Text) & " order by SavNo", SavCon)
                        Dim DsCbo As New DataSet
                        ' The table name is suffixed with Node_ID, and the same name is used to
                        ' fetch the table back from the DataSet.
                        DaCbo.Fill(DsCbo, "SKSavTranCbo" & Node_ID)
                        With CboSavNo
                            ' Setting DataSource to Nothing first drops the previous binding
                            ' before the new table is attached.
                            .DataSource = Nothing
                            .DataSource = DsCbo.Tables("SKSavTranCbo" & Node_ID)
                            ' SavNo is both the shown text and the SelectedValue.
                            .ValueMember = "SavNo" : .DisplayMember = "SavNo" : .Refresh()
                        End With
                        SavCon.Close()
                        ' Hiding the list and focusing CboSavNo moves the user straight on to
                        ' picking an account.
                        cusflx.Visible = False
                        CboSavNo.Focus()
                    End If
                End With
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape leaves LstAdd and the photo as they are, and only returns input to the name
            ' box.
            cusflx.Visible = False
            TxtName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This handler is empty. The per-item work is done in cusflx_ItemSelectionChanged.
    ''' </summary>
    Private Sub cusflx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' This handler is wired to TxtBankchargesOld.TextChanged and performs no work.
    ''' </summary>
    Private Sub TxtBankcharges_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBankchargesOld.TextChanged
    End Sub
End Class
