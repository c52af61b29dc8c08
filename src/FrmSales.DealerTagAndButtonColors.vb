' Handles key entry, row numbering and colours on the sales form. Entering a salesman short name
' looks it up in the Operator table, skipping rows whose DE or RETD is 'Y'. The numeric operator
' code is written into column 95 of the current MsfSA row. A new row is appended when on the last
' row, then SnoFill renumbers the grid and the cursor moves to the next row.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        ' Enter moves focus from the dealer tag to the product combo.
        If e.KeyCode = Keys.Enter Then CboProName.Focus()
    End Sub
    ''' <summary>
    ''' Numbers only visible rows, in sequence, so hidden rows leave no gaps: if row 1 is visible,
    ''' row 2 hidden and row 3 visible, they get 1, blank and 2. MsfPU keeps its serial in column 0,
    ''' other grids in column 77. Afterwards the cursor goes to the last row, at the column just
    ''' after the serial column.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim i As Integer = 0, cnt As Integer = 0, sltot As Double = 0
        With MsfFill
            For i = 1 To .Rows.Count - 1
                If .Rows(i).Visible Then
                    cnt = cnt + 1
                    If MsfFill.Name = "MsfPU" Then
                        .Item(i, 0) = cnt
                    Else
                        .Item(i, 77) = cnt
                    End If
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
    ''' Builds a vertical gradient bitmap the size of the button and sets it as its background.
    ''' Pattern 1 runs from white to pure blue with white text; other values run from white to a
    ''' lighter blue with blue text.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            Dim bmp As Bitmap
            bmp = New Bitmap(.Width, .Height, Imaging.PixelFormat.Format32bppArgb)
            Dim textBrush As Drawing2D.LinearGradientBrush
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim uperColor As Color = Color.FromArgb(0, 155, 255)
            Dim lowerColor As Color = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                uperColor = Color.FromArgb(255, 255, 255)
                lowerColor = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                uperColor = Color.FromArgb(255, 255, 255)
                lowerColor = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            textBrush = New Drawing2D.LinearGradientBrush(.DisplayRectangle, uperColor, lowerColor, Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(textBrush, .DisplayRectangle)
            textBrush.Dispose()
            g.Dispose()
            Dim oldImg As Image = .BackgroundImage
            .BackgroundImage = bmp
            ' The replaced image is disposed only after the new one is assigned, so each repaint
            ' does not keep the previous bitmap alive and the button never shows a disposed image.
            If oldImg IsNot Nothing Then oldImg.Dispose()
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        DrawcolorButton(cmdlogin, 0)
        DrawcolorButton(Button1, 0)
        DrawcolorButton(CmdDelete, 0)
        DrawcolorButton(cmdSave, 0)
        DrawcolorButton(Button4, 0)
        DrawcolorButton(Button5, 0)
    End Sub
    ''' <summary>
    ''' Late-bound, so any object with a backcolor property works; 1 gives the aqua highlight, any
    ''' other value white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub TxtSalManCodes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalManCodeS.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSalManCodeS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeS.KeyDown
        Dim RsSalMaster As SqlClient.SqlDataReader
        RsSalMaster = Nothing
        Dim Salcode As String = ""
        If e.KeyCode = Keys.Return Then
            TxtSalManCodeS.Text = Trim(TxtSalManCodeS.Text)
            If Trim(TxtSalManCodeS.Text) = "" Then
                MsgBox("Invalid SalesMan")
                Exit Sub
            End If

            ' Apostrophes are doubled so the typed name stays inside the SQL string literal.
            RsSalMaster = conset.SKDATA("SELECT * FROM Operator with (nolock) where OPER_SHNAME='" & Replace(Trim(TxtSalManCodeS.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", conset.MainCon)
            If Not RsSalMaster.Read Then
                RsSalMaster.Close()
                MsgBox("INVALID SALESMAN")
                Exit Sub
            Else
                ' Appending "" turns a null code into "", which Val reads as 0. The reader is
                ' closed before the grid is touched.
                TxtSalManCodeS.Text = Val(RsSalMaster.Item("Oper_Code") & "")
                RsSalMaster.Close()
                Me.MsfSA(Me.MsfSA.Row, 95) = Me.TxtSalManCodeS.Text
                With MsfSA
                    Dim nrow As Integer = .Row
                    ' On the last row a row is added and column 97 is copied down from the row
                    ' above.
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 97) = Trim(.Item(.Rows.Count - 2, 97))

                    End If
                    SnoFill(MsfSA)
                    .Row = nrow + 1
                    .Col = 78
                    .Focus()
                End With
            End If

        ElseIf e.KeyCode = Keys.F11 Then
            ' F11 jumps to column 81 of the same row.
            Me.MsfSA.Col = 81
            Me.MsfSA.Row = Me.MsfSA.Row
            Me.MsfSA.Focus()
            Exit Sub
        End If

    End Sub

End Class
