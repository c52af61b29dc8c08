' Looks up a customer from the code box, fills the customer panel and then moves input onto the
' MsfSA and product grids. Escape on the code box goes to the PAN handler, which only stores the
' code. Calc totals weights and charges over all MsfSA rows. SnoFill renumbers visible grid rows
' and places the cursor on the last row, and clea applies it to MsfSA.
Imports System.Data.SqlClient

Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        Dim contxt As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Val(TxtCusCode.Text) > 0 Then
                ' Val keeps only the leading number, so "12abc" queries code 12.
                contxt = SKDATA("select * from Customer where cuscode=" & Val(TxtCusCode.Text), MainCon)
                If contxt.Read Then
                    TxtCo.Text = contxt("cof") & ""
                    TxtDoorNo.Text = contxt("doorno") & ""
                    TxtAddress1.Text = contxt("add1") & ""
                    TxtAddress2.Text = contxt("add2") & ""
                    TxtAddress3.Text = contxt("add3") & ""
                    CboArea.Text = contxt("area") & ""
                    CboCity.Text = contxt("city") & ""
                    TxtPincode.Text = contxt("pincode") & ""
                    TxtPhone.Text = contxt("phone") & ""
                    TxtCellNo.Text = contxt("cell") & ""
                    TxtPanNo.Text = contxt("PanNo") & ""
                    Ecuscode = contxt("cuscode")
                    ' Rewrites the box from the stored code, so "007" shows as "7".
                    TxtCusCode.Text = Val(Ecuscode)
                    TxtName.Text = contxt("cusname") & ""
                    TxtCusID.Text = contxt("Oper_SHName") & ""
                    TxtCusID_KeyDown(TxtCusID, E1)
                    ' This focus is replaced by TxtCo.Focus below, which runs whether or not a row
                    ' was found.
                    TxtPanNo.Focus()
                End If
                contxt.Close()
            End If
            ' EntMode becomes 1 for any positive code, even when no row matched.
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            TxtCo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    Private Sub TxtPanNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            cuscode = Val(TxtCusCode.Text)
            FrameCustomer.Visible = False
            ' Adds a row when only the header exists, so the last-row selection lands on a data
            ' row.
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count += 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            FillProduct("")
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            cuscode = Val(TxtCusCode.Text)
        End If
    End Sub


    Private Sub Calc()
        Dim J As Integer = 0
        TxtWeight.Text = ""
        TxtNetWt.Text = ""
        TxtApCharges.Text = ""
        TxtDiscount.Text = ""
        TxtTotal.Text = ""
        With MsfSA
            For J = 1 To .Rows.Count - 1
                ' Blank cells count as 0. For example, column 4 values 1.5 and 2.25 give "3.750".
                TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(.Item(J, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(J, 6) & ""), "0.000")
                TxtApCharges.Text = Format(Val(TxtApCharges.Text) + Val(.Item(J, 27) & ""), "0")
                TxtDiscount.Text = Format(Val(TxtDiscount.Text) + Val(.Item(J, 28) & ""), "0")
                ' Charges and discount are rounded to whole numbers at each pass before being
                ' re-read. For example, 500 minus 50 shows 450.
                TxtTotal.Text = Format(Val(TxtApCharges.Text) - Val(TxtDiscount.Text), "0")
            Next
        End With
    End Sub

    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim I As Integer = 0, SNo As Integer = 0
        Dim Wet As Double = 0
        With MsfFill
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    SNo = SNo + 1
                    ' Hidden rows are skipped, so numbers stay consecutive. With rows 1 and 3
                    ' visible, they get 1 and 2.
                    If MsfFill.Name = "MsfPU" Then .Item(I, 0) = SNo Else .Item(I, 1) = SNo
                End If
            Next
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor member works. Pattern 1 gives Aqua and any
    ''' other value gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub clea()
        SnoFill(MsfSA)
    End Sub

End Class
