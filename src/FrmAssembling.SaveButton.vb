' Validates the assembling entry when Save is clicked and calls Save only if every check passes.
' When bar mode is Yes, it first resets the transfer and non-tagged grids to a header row plus one
' blank row. It then runs Calc, looks up the metal code, checks the smith, the first old-item row,
' the tagged rows and the tag totals. In bar No mode it also requires the weights and quantities
' on both sides to tally. Any failure shows a message and exits before saving.
Imports System.Data.SqlClient

Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invalid Metal") : CboMetal.Focus() : Exit Sub
        End If

        ' In bar Yes mode, any rows already entered in these grids are cleared. Row 0 holds the
        ' captions, and the hidden columns keep the codes for each row.
        If RadioBarYes.Checked = True Then
            With MsfTransfer
                .Clear()
                .Cols.Count = 9
                .Rows.Count = 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "SNo" : .Cols(0).Visible = False
                .Item(.Row, 1) = "Item" : .Cols(1).Width = 200 : CType(.Cols(1), C1.Win.C1FlexGrid.Column).Editor = CboSASubName
                .Item(.Row, 2) = "Weight" : .Cols(2).Width = 100
                .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
                .Item(.Row, 4) = "Code" : .Cols(4).Visible = False
                .Item(.Row, 5) = "Purity" : .Cols(5).Visible = False
                .Item(.Row, 6) = "SubCode" : .Cols(6).Visible = False
                .Item(.Row, 7) = "CategoryCode" : .Cols(7).Visible = False
                .Item(.Row, 8) = "MetalType" : .Cols(8).Visible = False
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
            End With

            With MsfNonTaged
                .Clear()
                .Cols.Count = 9
                .Rows.Count = 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "SNo" : .Cols(0).Width = 30 : .Cols(0).Visible = False
                .Item(.Row, 1) = "BarCode" : .Cols(1).Visible = False
                .Item(.Row, 2) = "Product" : CType(.Cols(2), C1.Win.C1FlexGrid.Column).Editor = CboSaNonTaged : .Cols(2).Width = 150
                .Item(.Row, 3) = "Qty" : .Cols(3).Width = 75
                .Item(.Row, 4) = "GrossWt" : .Cols(4).Width = 100
                .Item(.Row, 5) = "StoneWt" : .Cols(5).Width = 100
                .Item(.Row, 6) = "NetWt" : .Cols(6).Width = 100
                .Item(.Row, 7) = "SubCode" : .Cols(7).Visible = False
                .Item(.Row, 8) = "ProCode" : .Cols(8).Visible = False
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
            End With
        End If
        ' MetalCode is cleared first, so a name that is not in the metal table leaves it empty and
        ' the check below stops the save.
        Call Calc() : MetalCode = ""
        Dim Rs As SqlDataReader
        ' Single quotes are doubled so the typed name stays inside the SQL string literal.
        Rs = SKDATA("Select * from metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)
        If Rs.Read Then MetalCode = Trim(Rs!MetalCode & "")
        Rs.Close()
        If Trim(MetalCode) = "" Then MsgBox("Invalid Metal") : Exit Sub
        ' The smith id is the number after the backtick in the party text. For example, "ABC`12"
        ' gives 12 and passes. Text with no backtick makes InStr return 0, so Val reads the whole
        ' text, which is 0 when it starts with letters.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("invalid Smith") : Exit Sub

        With MsfOldItem
            For I = 1 To .Rows.Count - 1
                If I = 1 Then
                    If Val(.Item(I, 5) & "") <> 0 And Val(.Item(I, 13) & "") = 0 Then
                        MsgBox("Invalid Qty At Line " & I) : Exit Sub
                    End If

                    If Val(.Item(I, 5) & "") > Val(.Item(I, 4) & "") Then
                        MsgBox("Weight Exceed At Line " & I) : Exit Sub
                    End If

                    If Val(.Item(I, 13) & "") > Val(.Item(I, 12) & "") Then
                        MsgBox("Qty Exceed At Line " & I) : Exit Sub
                    End If
                End If
            Next
        End With

        With MsfTaged
            For J = 1 To .Rows.Count - 1
                ' A tagged row flagged "Y" in column 1 must have a qty in column 4.
                If UCase(Trim(.Item(J, 1) & "")) = "Y" And Trim(.Item(J, 4) & "") = "" Then
                    MsgBox("Invalid Qty At Line " & J) : Exit Sub
                End If
            Next
        End With

        If Val(TxtTagWt.Text) > 0 And Val(TxtTagQty.Text) = 0 Then
            MsgBox("Invalid Tag Qty") : Exit Sub
        End If

        If RadioBarNo.Checked = True Then
            Dim VW As Double : VW = 0
            Dim VT As Double : VT = 0
            Dim VGW As Double : VGW = 0
            Dim VGT As Double : VGT = 0

            ' Transfer plus non-tagged must equal tagged plus old. For example, 10 + 5 = 15
            ' tallies with 12 + 3.
            VW = Val(TxtTransferWeight.Text) + Val(TxtNonTagWt.Text)
            VGW = Val(TxtTransferQty.Text) + Val(TxtNonTagQty.Text)
            VT = Val(TxtTagWt.Text) + Val(TxtOldWt.Text)
            VGT = Val(TxtTagQty.Text) + Val(TxtOldQty.Text)

            If Val(VW) <> Val(VT) Then MsgBox("Weight Not Tally") : Exit Sub
            If Val(VGW) <> Val(VGT) Then MsgBox("Qty Not Tally") : Exit Sub

            With MsfNonTaged
                For I = 1 To .Rows.Count - 1
                    ' A non-tagged row with gross weight needs a nonzero qty, net weight and
                    ' column 1 value.
                    If Val(.Item(I, 4) & "") > 0 And (Val(.Item(I, 3) & "") = 0 Or Val(.Item(I, 7) & "") = 0 Or Val(.Item(I, 1) & "") = 0) Then
                        MsgBox("Invalid Data on NonTaged") : Exit Sub
                    End If
                Next
            End With
        End If

        Call Save()
    End Sub
End Class
