' Drives the tag detail panel and party picker on the tagged-plus report form. Grid keypresses are
' swallowed, and every row or column change calls Details. Once DataFind is set, Details finds the
' operator who recorded the selected tag on its plus date and shows the tag's picture. The party
' combo calls BackColorSk on enter and leave, moves to the counter combo on Enter, and reloads its
' list on F1.
Imports System.Data.SqlClient
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Details exits at once until this is True, so grid moves do nothing before it is set.
    ''' </summary>
    Private DataFind As Boolean

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every keypress handled stops typed characters from editing the grid.
        e.Handled = True
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Details()
    End Sub

    Private Sub Details()
        ' Any failure, such as a bad query or unreadable image, is skipped and the next statement
        ' runs.
        On Error Resume Next
        If Not DataFind Then Exit Sub
        With Msf
            Dim Str As String
            Dim DRS As SqlDataReader
            ' Cleared first so the label stays blank when no row is found or the query fails.
            LblOperator.Text = ""
            '*******DETAIL
            DRS = SKDATA("Select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from Taged D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & SKDateReturn(Trim(.Item(.Row, "PlusDate") & "")) & "' union Select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from TagStone D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & SKDateReturn(Trim(.Item(.Row, "PlusDate") & "")) & "' union Select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from NonTaged D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & SKDateReturn(Trim(.Item(.Row, "PlusDate") & "")) & "' and RecIss='R' union Select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from NonTagStone D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & SKDateReturn(Trim(.Item(.Row, "PlusDate") & "")) & "' and reciss='R' order by RDate Desc ", TranCon)
            ' The union query takes only the newest RDate row for this tag and date across the
            ' four tables, so only that operator is shown.
            If DRS.Read Then LblOperator.Text = Trim(DRS("OperName") & "")
            DRS.Close()
            ' The default image shows whenever the row has no picture or its file is missing.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            Str = Trim(.Item(.Row, "PictPath") & "")
            If Trim(Str) <> "" Then
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(Str), FileAttribute.Normal) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(Str))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPCounter.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists only customers not flagged de='Y' whose category contains SMITH, VENDOR or
            ' DEALER, sorted by name.
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer with (nolock) where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%')  Order by Name", MainCon, "ALL", 1)
        End If

    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
