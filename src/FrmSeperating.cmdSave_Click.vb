' Checks the entry before calling Save: the metal name must match a MetalCode row, every row
' flagged Y needs a quantity, and a tag weight needs a tag quantity.
Imports System.Data.Sqlclient
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invalid Metal")
            CboMetal.Focus()
            Exit Sub
        End If
        Calc()
        ' Cleared so an earlier code can't survive a failed lookup.
        MetalCode = ""
        Dim rs As SqlDataReader
        ' Doubling quotes keeps an apostrophe inside the literal.
        rs = SKDATA("Select * from metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)
        If rs.Read Then
            MetalCode = Trim(rs("MetalCode") & "")
        End If
        If Trim(MetalCode) = "" Then
            MsgBox("Invalid Metal")
            Exit Sub
        End If
        With MsfTaged
            Dim i As Integer
            ' Row 0 is skipped as the header row.
            For i = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(i, 1) & "")) = "Y" And Trim(.Item(i, 4) & "") = "" Then
                    MsgBox("Invalid Qty At Line " & i)
                    Exit Sub
                End If
            Next
        End With
        ' Val gives 0 for blank text, so weight 2.5 with a blank quantity fails.
        If Val(TxtTagWt.Text) > 0 And Val(TxtTagQty.Text) = 0 Then
            MsgBox("Invalid Tag Qty")
            Exit Sub
        End If
        Call Save()
    End Sub
End Class
