' Prepares a stock inward report form when it loads: it fixes the window size, lets the form see
' keystrokes before its controls, titles it with the default branch, fills the filter combo boxes
' from master tables, sets both dates to the server date, reads the picture path parameter and
' starts the timer. Entering the lot combo calls BackColorSk with 1.
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents SkTimer As System.Windows.Forms.Timer

    Private Sub FrmStockInWardReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
        Label29.Text = "STOCK IN WARD REPORT [" & DefaultBranchName & "]"
        emp()
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' The month-name format keeps the day and month unambiguous when the string is converted
        ' back to a date.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub
    Private Sub emp()
        ' Only the metal list passes "ALL" as the last argument; the other lists pass an empty
        ' string.
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        CboProName = FillComboBox(CboProName, "select Proname Name,Procode Code from Product", MainCon, "")
        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,Subcode Code from SubProduct", MainCon, "")
        ' The isnull check keeps rows whose active flag is null and drops only those marked 'N'.
        CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "")
        CboTagType = FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "")
        CboSize = FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "")
    End Sub

    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
