' Handles keyboard, focus and grid events on the repair report form. Enter on the due-date picker
' stamps a smith issue date on the selected grid row's order in JewelOrderStone and then
' JewelOrder, unless either table already holds one. Moving between grid rows fills LstName with
' the row customer's name and non-blank address lines. The metal and branch pickers change colour
' on entry and exit, reload their lists on F1 and move focus on with Enter. Several handlers have
' empty bodies.
Imports System.Data.SqlClient
Partial Public Class FrmRepairReport
    Inherits System.Windows.Forms.Form

#Region "VARIABLE"
#End Region
    ''' <summary>
    ''' Acts only on Enter while SmithIssue is True. The order row comes from the grid's OrderNo and
    ''' StoneLine, with quotes doubled in OrderNo. An existing SIDate in either table is copied into
    ''' the grid and ends the handler before any update runs.
    ''' </summary>
    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        Dim RSORD As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If SmithIssue = True Then
                With Msf
                    RSORD = SKDATA("Select * from JewelOrder where OrderNo='" & Replace(Trim(.Item(.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(.Row, "StoneLine")) & " ", TranCon)
                End With
                If RSORD.Read Then
                    ' The empty Then branch lets a blank date through: a null SIDate becomes ""
                    ' after & "", so the check passes and the next step runs.
                    If Trim(RSORD.Item("SIDate") & "") = "" Then
                    Else
                        Msf.Item(Msf.Row, "SIDate") = Format(RSORD.Item("SIDate"), "dd/MMM/yyyy")
                        MsgBox("This Order Already Issued On " & Format(RSORD.Item("SIDate"), "dd/MMM/yyyy"))
                        Exit Sub
                    End If
                End If
                With Msf
                    RSORD = SKDATA("Select * from JewelOrderStone where OrderNo='" & Replace(Trim(.Item(.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(.Row, "StoneLine")) & " ", TranCon)
                End With
                If RSORD.Read Then
                    If Trim(RSORD.Item("SIDate") & "") = "" Then
                    Else
                        Msf.Item(Msf.Row, "SIDate") = Format(RSORD.Item("SIDate"), "dd/MMM/yyyy")
                        MsgBox("This Order Already Issued On " & Format(RSORD.Item("SIDate"), "dd/MMM/yyyy"))
                        Exit Sub
                    End If
                End If
                With Msf
                    ' Both updates also require SIDate to be blank, so a row that already has an
                    ' issue date is never overwritten. The issue date comes from DtpIssueDate and
                    ' the due date from DtpDueDate.
                    Dim TABLE1 As Boolean = SKCREATE("Update JewelOrderStone Set SIDate='" & Format(DtpIssueDate.Value, "dd/MMM/yyyy") & "',SDueDate='" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "' where OrderNo='" & Replace(Trim(.Item(.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(.Row, "StoneLine")) & " and isnull(SIDate,'')='' ", TranCon)
                    If TABLE1 = True Then
                        ' The JewelOrder update runs only after the JewelOrderStone update returns
                        ' True.
                        Dim TABLE2 As Boolean = SKCREATE("Update JewelOrder Set SIDate='" & Format(DtpIssueDate.Value, "dd/MMM/yyyy") & "',SDueDate='" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "' where OrderNo='" & Replace(Trim(.Item(.Row, "OrderNo")), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(.Row, "StoneLine")) & " and isnull(SIDate,'')='' ", TranCon)
                        If TABLE2 = True Then
                            ' The grid cell is set only after both updates report success, so it
                            ' shows an issue date only when both tables were stamped.
                            Msf.Item(Msf.Row, "SIDate") = Format(DtpIssueDate.Value, "dd/MMM/yyyy")
                            MsgBox("Smith Issue Success")
                            Msf.Focus()
                        Else
                            MsgBox("Fail")
                        End If
                    Else
                        MsgBox("Fail")
                    End If
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter on the RadioWOSmithIssue button jumps straight to CmdOK.
    ''' </summary>
    Private Sub RadioSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOSmithIssue.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOK.Focus()
        End If
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Dim RsCusDet As SqlClient.SqlDataReader
        Dim Tex As String
        Tex = ""
        ' Does nothing while ViewState is False or while the grid holds no more than its first
        ' row.
        If ViewState = False Then Exit Sub
        With Msf
            If .Rows.Count <= 1 Then Exit Sub

            ' Val reads the leading number, so "12A" gives 12. A blank or non-numeric code gives
            ' 0, skips the lookup and leaves the previous customer's details showing.
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                LstName.Items.Clear()
                LstName.Clear()
                RsCusDet = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, "TCusCode") & "")), MainCon)
                r = 0

                While RsCusDet.Read
                    ' The list is cleared again for each record read, so if several Customer rows
                    ' match, only the last one stays visible.
                    LstName.Clear()
                    ' The customer name becomes the single 500-wide column header, and the address
                    ' parts below are added as items.
                    LstName.Columns.Add(IIf(RsCusDet.Item("cusname") & "" = "", "", RsCusDet.Item("cusname")), 500, HorizontalAlignment.Left)
                    Tex = ""
                    ' Adding "" turns a DBNull field into an empty string. After Trim, a blank
                    ' field adds no line, so the list holds only the fields that have values.
                    Tex = IIf(RsCusDet.Item("sof") & "" = "", "", RsCusDet.Item("sof"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("cof") & "" = "", "", RsCusDet.Item("cof"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("doorno") & "" = "", "", RsCusDet.Item("doorno"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("add1") & "" = "", "", RsCusDet.Item("add1"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("add2") & "" = "", "", RsCusDet.Item("add2"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("add3") & "" = "", "", RsCusDet.Item("add3"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("area") & "" = "", "", RsCusDet.Item("area"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    ' City and pincode share one line, separated by three spaces. If both are
                    ' blank, Trim leaves "" and no line is added. If only one is present, Trim
                    ' removes the extra spaces.
                    Tex = IIf(RsCusDet.Item("city") & "" = "", "", RsCusDet.Item("city")) & "   " & IIf(RsCusDet.Item("pincode") & "" = "", "", RsCusDet.Item("pincode"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("phone") & "" = "", "", RsCusDet.Item("phone"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))
                    Tex = ""
                    Tex = IIf(RsCusDet.Item("cell") & "" = "", "", RsCusDet.Item("cell"))
                    If Trim(Tex) <> "" Then LstName.Items.Add(Trim(Tex))

                    r = r + 1
                End While

                RsCusDet.Close()
            End If
        End With
    End Sub


    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        ' Passes 1 on Enter and 0 on Leave, so the two handlers together mark the control that has
        ' focus.
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOK.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal names and codes, passing "ALL" as the last argument. The
            ' returned control replaces cboMetal.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on to the from-date picker, while Enter on cboMetal goes to CmdOK.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When the DEFAULTBRANCHCODE parameter reads as 0, active branches are listed by name.
            ' Otherwise that branch gets Rno 1 and all others Rno 2, so a parameter of 3 puts
            ' branch 3 first. A null active flag still counts as active.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
