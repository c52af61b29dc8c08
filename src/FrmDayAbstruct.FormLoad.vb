' Sets up the form on load: it sizes itself from MainForm, scales by the screen's working area and
' centres itself, then presets checkboxes, the branch list and the date range. Some presets depend
' on the compcode value.
Partial Public Class FrmDayAbstruct
    Inherits System.Windows.Forms.Form

    Private Sub FrmDayAbstruct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Dim l, t As Integer
        l = Screen.FromControl(Me).WorkingArea.Width
        t = Screen.FromControl(Me).WorkingArea.Height
        ' Factors compare the working area against a 1250x650 baseline; a 1920x1040 area gives
        ' 1.536 and 1.6.
        Dim tmpSize As New SizeF(l / 1250, t / 650)
        Scale(tmpSize)
        ' Centring runs after scaling so that it uses the final size.
        Me.CenterToScreen()
        ButtonColors()
        emp()
        If UCase(Trim(compcode)) = "SRRH0" Then
            ChkCollectionBranch.Checked = True
            ChkCollectionBranch.Refresh()
        End If
        ' A DEFAULTBRANCHCODE that Val reads as 0 lists all active branches by name. Any other
        ' value gives that branch Rno 1, so it comes first, ahead of the rest.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno" & _
                                                        " from .dbo.Branch with (nolock) where isnull(active,'')<>'N'" & _
                                                        " and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & _
                                                        " union" & _
                                                        " select Branch Name,BranchCode Code,2 Rno" & _
                                                        " from .dbo.Branch with (nolock) where isnull(active,'')<>'N'" & _
                                                        " and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & _
                                                        " order by rno"), MainCon, "")
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            ChkChitCreditCardBreakUp.Checked = True
        End If
        ' Both pickers get the server date, so the default range is a single day.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub emp()

    End Sub
End Class
