' Sets up the worn-out in-ward stock report form when it opens: it fixes the window size and
' heading, fills the filter combo boxes, defaults both dates to the server date, loads the picture
' path and then starts the timer.
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    Private Sub FrmWornOutInWard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        ' Lets form-level key handling see keys pressed in any control, which the F1 and F4 hints
        ' below rely on.
        Me.KeyPreview = True

        Label29.Text = "STOCK IN WARD REPORT [" & DefaultBranchName & "]"

        Call emp()
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")

        ' Formatting to day, month and year drops any time part, so both date pickers start at
        ' midnight of the server date.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")

        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", Maincon, "ALL")
        CboProName = FillComboBox(CboProName, "select Proname Name,Procode Code from Product", Maincon, "")
        CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,Subcode Code from SubProduct", Maincon, "")
        ' Counter, tag type and size lists skip rows marked inactive 'N', treat a null flag as
        ' active and sort by name.
        CboPCounter = FillComboBox(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", Maincon, "")
        CboTagType = FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", Maincon, "")

        CboSize = FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", Maincon, "")
    End Sub

    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
