' On load, sizes the form, titles it with the default branch name, fills the filter combo boxes,
' sets tool tips and sets both date pickers to the server date before starting the timer. Each
' combo is filled through conset.FillComboBox on conset.MainCon from a master table query that
' returns Name and Code columns.
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    Private Sub FrmStockOutWardReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        ' KeyPreview sends key presses to the form before the focused control, so form-level
        ' handling can see keys such as the F1 and F4 named in the tool tips below.
        Me.KeyPreview = True
        Label29.Text = "STOCK OUT WARD REPORT" & " [" & conset.DefaultBranchName & "]"
        Call emp()
        conset.StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Both pickers start on the same server date, so the default range covers one day.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = conset.SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' The timer is enabled only after all the controls above have been filled.
        SkTimer.Enabled = True
    End Sub
    Private Sub emp()
        ' Metal is the only list given "ALL" as the fourth argument.
        cboMetal = conset.FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", conset.MainCon, "ALL")
        CboProName = conset.FillComboBox(CboProName, "select Proname Name,Procode Code from Product", conset.MainCon, "")
        CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,Subcode Code from SubProduct", conset.MainCon, "")
        ' isnull turns a missing active flag into a blank, so only rows marked 'N' are left out of
        ' these three lists.
        CboPCounter = conset.FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", conset.MainCon, "")
        CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        CboSize = conset.FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "")
    End Sub
    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
