Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry colour: 1 = Aqua (Enter); the Leave handlers call it with the pattern left out or 0,
    ''' which gives White.
    ''' </summary>
    Private Sub BackColorSk(ByVal Str As Object, Optional ByVal Pattern As Integer = 0)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' A second after the last key typed into a list the typed search prefix is dropped: the
    ''' timer kept in the list's Tag stops and its own Tag (the prefix) is emptied.
    ''' </summary>
    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, Timer).Stop()
        CType(sender, Timer).Tag = ""
    End Sub

    Private Sub txtTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, Timer).Stop()
        CType(sender, Timer).Tag = ""
    End Sub

    ''' <summary>
    ''' Enter shows the chosen sizes (or ALL) in ListSize and moves on to the branches; with only
    ''' ALL and one branch the branch list is taken as ALL at once, as the other lists do.
    ''' </summary>
    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer = 0
            With ListSize
                .Clear()
                .Items.Clear()
                .Columns.Add("Size", 500)
                If LstSize.Items.Count > 0 AndAlso LstSize.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    For I = 1 To LstSize.Items.Count - 1
                        If LstSize.GetItemChecked(I) = True Then
                            .Items.Add(Mid(Trim(LstSize.Items(I)), 1, InStr(Trim(LstSize.Items(I)), "`") - 1))
                        End If
                    Next
                End If
            End With
            If LstBranch.Items.Count = 2 Then
                LstBranch.Items(0).Checked = True
                LstBranch_KeyDown(LstBranch, e)
            Else
                LstBranch.Focus()
            End If
        End If
    End Sub
End Class
