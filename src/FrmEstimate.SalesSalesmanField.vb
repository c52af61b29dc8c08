' Handles keyboard entry of a salesman short name for the current row of the MsfSA grid. On Enter,
' the name is looked up in Operator and its numeric code is stored in column 95. Focus then moves
' to column 78 of the next row, and a row is appended first when on the last one. BackColorSk
' highlights the box while it has focus.
Imports System.Resources
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on any control through late binding. Only pattern 1 sets the fore colour, so other
    ''' patterns leave it unchanged.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.FromArgb((255), (224), (192))
            Str.forecolor = System.Drawing.Color.Black
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub TxtSalManCodes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalManCodeS.Enter
        BackColorSk((sender), 1)
    End Sub

    Private Sub TxtSalManCodeS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeS.KeyDown

        Dim RsOperator As SqlClient.SqlDataReader
        Dim StrSalesMan As String = ""
        Dim I As Integer


        '''''SALESMAN for GRADE ITEMS
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtSalManCodeS.Text = Trim(TxtSalManCodeS.Text)
            If Trim(TxtSalManCodeS.Text) = "" Then
                MsgBox("Invalid SalesMan")
                With MsfSA
                    .Row = .Row
                    .Col = 97
                    .Focus()
                End With

                Exit Sub
            End If
            ' Apostrophes are doubled so a name like O'Neil stays inside the SQL literal, and rows
            ' with DE or RETD set to Y are skipped.
            RsOperator = SKDATA("SELECT * FROM Operator with (nolock) where OPER_SHNAME='" & Replace(Trim(TxtSalManCodeS.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon)
            If RsOperator.Read = False Then
                RsOperator.Close()
                MsgBox("INVALID SALESMAN")
                With MsfSA
                    .Row = .Row
                    .Col = 97
                    .Focus()
                End With
                Exit Sub

            Else
                ' Appending an empty string turns a null code into "", which Val reads as 0.
                TxtSalManCodeS.Text = Val(RsOperator!Oper_Code & "")
                RsOperator.Close()
                MsfSA.Item(MsfSA.Row, 95) = TxtSalManCodeS.Text
                With MsfSA
                    I = .Row
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        ' The new row takes the previous row's column 97 value, so that entry
                        ' carries down.
                        .Item(.Rows.Count - 1, 97) = Trim(.Item(.Rows.Count - 2, 97))
                    End If
                    Call SnoFill(MsfSA)
                    .Row = I + 1
                    .Col = 78
                    .Focus()
                End With
            End If
        ElseIf e.KeyCode = Keys.F11 Then

            ' F11 skips salesman entry and sends focus to column 81 of the same row.
            MsfSA.Col = 81
            MsfSA.Row = MsfSA.Row
            MsfSA.Focus()
        End If
    End Sub

End Class
