' Sets up a new jewellery purchase order entry and keeps its quantity grid totalled. Choosing New
' loads the session date and the next order number, then cls rebuilds the grid Msf with nine fixed
' columns plus one quantity column per active branch. Each branch code sits in hidden row 0, above
' the branch name in caption row 1. Data rows start at row 2, and CalM turns each row's branch
' quantities into a total quantity and total weight and adds them into the total boxes; SnoFill
' renumbers visible rows before calling it. Typing and the Enter and Down keys in the item editor
' CboSASubName drive the product list MsfSaProduct.
Imports SkGenericNameSpace.FormFunc
Imports SkGenericNameSpace.LibClass
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub FrmJewelleryPurchaseOrder_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        MsfShow.Visible = False
        TxtRemarks.Text = ""
        CmbParty.Text = ""
        LstAddress.Items.Clear()
        LstAddress.Visible = True
        Dim RsCode As SqlClient.SqlDataReader
        Dim GetDate As SqlClient.SqlDataReader

        ' The bill date comes from the latest session date for project 4; with no row or a null
        ' date the user is warned and the picker keeps its previous value.
        RsCode = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If RsCode.Read Then
            If Trim(RsCode("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(RsCode("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If

        If Not (RsCode.IsClosed) Then RsCode.Close()

        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", conset.MainCon, "")
        TxtRecIssNo.Text = 0
        ' The next order number is the highest PoNo in BControl plus one, so an empty table or
        ' null maximum gives 1, and a maximum of 57 gives 58.
        GetDate = conset.SKDATA("Select max(PoNo) EstNo from BControl", conset.TranCon)
        If GetDate.Read Then
            If GetDate("EstNo") IsNot DBNull.Value Then
                TxtRecIssNo.Text = Val(GetDate("EstNo"))
            End If
        End If
        If Not (GetDate.IsClosed) Then GetDate.Close()

        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' Without a logged-in user name the method stops here, before cls, so the grid is not
        ' rebuilt for the new entry.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login")
            Exit Sub
        End If
        Call cls()
        CboMetal.Focus()
    End Sub

    Private Sub CalC()

    End Sub

    Private Sub cls()
        TxtOpQty.Text = ""
        TxtOpWeight.Text = ""
        TxtTotWeight.Text = ""
        TxtTotQty.Text = ""

        With Msf
            .Clear()
            .Rows.Count = 2
            .Cols.Count = 9
            .Cols.Frozen = 9
            ' Row 0 will carry branch codes and row 1 the captions; columns 0 to 8 are fixed and
            ' frozen, so branch columns start at index 9.
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo"
            .Cols(0).Width = 30
            .Item(.Row, 1) = "Item"
            .Cols(1).Width = 100
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Procode"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "Subcode"
            .Cols(3).Visible = False
            .Item(.Row, 4) = "Category"
            .Cols(4).Visible = False
            .Item(.Row, 5) = "MetalType"
            .Cols(5).Visible = False
            .Item(.Row, 6) = "Weight"
            .Item(.Row, 7) = "Total.Qty"
            .Item(.Row, 8) = "Total.Weight"

            Dim RsBranch As SqlClient.SqlDataReader
            RsBranch = conset.SKDATA("Select * from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by BranchOrder", conset.MainCon)

            ' Each active branch, in BranchOrder, appends one quantity column, with its name in
            ' the caption row and its code in the row above, and CalM reads these from column 9
            ' onward.
            While RsBranch.Read
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = Trim(RsBranch("Branch") & "")
                .Item(.Row - 1, .Cols.Count - 1) = Trim(RsBranch("BranchCode") & "")
            End While
            If Not (RsBranch.IsClosed) Then RsBranch.Close()
            ' One empty data row is added at row 2 and numbered 1, that is, its row index minus
            ' one.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row - 1
            .Rows(0).Visible = False
        End With

    End Sub
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim I As Integer = 0
        Dim SN As Integer = 0
        With MsfFill
            ' Numbering starts at data row 2 and skips hidden rows, so visible rows stay numbered
            ' 1, 2, 3 without gaps.
            For I = 2 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    SN = SN + 1
                    .Item(I, 0) = SN
                End If
            Next
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()
        End With
        ' CalM always totals Msf, whatever grid was passed in.
        CalM()
    End Sub

    Private Sub CalM()
        TxtTotQty.Text = ""
        TxtTotWeight.Text = ""
        With Msf
            Dim I As Integer
            Dim J As Integer

            For I = 2 To .Rows.Count - 1

                .Item(I, 7) = ""
                .Item(I, 8) = ""
                ' Example: branch quantities 2 and 3 with a Weight of 1.5 give Total.Qty 5 and
                ' Total.Weight 7.500. Total.Weight is rewritten on each pass, so only the value
                ' after the last branch column stands. With no branch columns both cells stay
                ' blank and count as zero.
                For J = 9 To .Cols.Count - 1
                    .Item(I, 7) = Val(.Item(I, 7) & "") + Val(.Item(I, J) & "")
                    .Item(I, 8) = Format(Val(.Item(I, 7) & "") * Val(.Item(I, 6) & ""), "0.000")
                Next
                ' The totals add every row from 2 on, whether that row is visible or not.
                TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(I, 7) & "")
                TxtTotWeight.Text = Format(Val(TxtTotWeight.Text) + Val(.Item(I, 8) & ""), "0.000")

            Next
            .AutoSizeCols()
            .Cols(1).Width = 240
        End With
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        ' While the product list is open, Enter is handed to the list's own key handler and Down
        ' moves focus into it.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If
    End Sub
    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If MsfSaProduct.Visible = False Then FillProduct()
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        ' Selects the first row of MsfSaProduct whose column 1 text begins with the typed text,
        ' ignoring case, so typing ri selects a row reading Ring; if no row matches, the selection
        ' does not move.
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            With MsfSaProduct
                Dim I As Integer
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub
End Class
