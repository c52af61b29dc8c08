' Handles keyboard entry in the order-delivery form's dealer tag and salesman code boxes and keeps
' the MsfSA grid's serial numbers in step. When Enter is pressed in the salesman box, the code is
' checked against the Operator table through SKDATA and MainCon. Its numeric operator code is then
' written into column 95 of the current grid row, and a new row is appended when the cursor is on
' the last one. SnoFill renumbers the visible rows before the cursor moves to the next row at
' column 78. BackColorSk highlights the salesman box on entry.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing Enter moves focus straight on to the product name combo, so the form can be filled
    ''' from the keyboard.
    ''' </summary>
    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboProName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Numbers only visible rows, starting at 1 and skipping row 0; hidden rows keep whatever value
    ''' they had. For example, rows 1 to 4 with row 3 hidden receive 1, 2, unchanged, 3.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim i As Integer
        Dim j As Integer = 0
        Dim Scnt As Integer = 0
        Dim StampWt As Double = 0
        With MsfFill
            For i = 1 To .Rows.Count - 1
                If .Rows(i).Visible = True Then
                    Scnt = Scnt + 1
                    ' The serial column depends on the grid: column 0 for MsfPU, and column 77 for
                    ' any other grid such as MsfSA.
                    If MsfFill.Name = "MsfPU" Then
                        .Item(i, 0) = Scnt
                    Else
                        .Item(i, 77) = Scnt
                    End If
                End If
            Next
            ' Leaves the cursor on the last row, in the column just after the serial column;
            ' callers may move it afterwards.
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            MsfFill.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Str is late bound, so any control with a backcolor property works; Pattern 1 gives Aqua and
    ''' any other value gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub TxtSalManCodes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalManCodeS.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSalManCodeS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeS.KeyDown
        Dim db As SqlDataReader
        Dim strsql As String = ""
        Dim CurRow As Integer
        If e.KeyCode = Keys.Enter Then
            TxtSalManCodeS.Text = Trim(TxtSalManCodeS.Text)
            ' A blank code is refused only for the company codes listed. For any other company it
            ' passes with column 95 left untouched, and the row still advances.
            If Trim(TxtSalManCodeS.Text) = "" Then
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                    MsgBox("Invalid SalesMan")
                    Exit Sub
                End If
            Else
                ' Matches on the short name, doubling single quotes so the text stays inside the
                ' SQL literal, and excludes operators flagged 'Y' in DE or RETD.
                db = SKDATA("SELECT * FROM Operator with (nolock) where OPER_SHNAME='" & Replace(Trim(TxtSalManCodeS.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon)
                If db.Read = False Then
                    MsgBox("INVALID SALESMAN")
                    Exit Sub
                Else
                    '*****************Valid Sales Man for TAG and USER STAMP Validation **********
                    TxtSalManCodeS.Text = Val(db("Oper_Code") & "")
                    MsfSA.Item(MsfSA.Row, 95) = TxtSalManCodeS.Text
                    '*****************Valid Sales Man for TAG and USER STAMP Validation **********
                End If
            End If
            '*****************ADDITION LINE LOGIC *****************
            With MsfSA
                CurRow = .Row
                ' A new row is appended only when the last row is being edited, and it inherits
                ' column 97 from the row above.
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 97) = Trim(.Item(.Rows.Count - 2, 97))
                End If
                '*****************ADDITION LINE LOGIC *****************
                SnoFill(MsfSA)
                ' Overrides the position SnoFill set, moving to the row below the edited one at
                ' column 78.
                .Row = CurRow + 1
                .Col = 78
                .Focus()
            End With
        Else
        End If
    End Sub
End Class
