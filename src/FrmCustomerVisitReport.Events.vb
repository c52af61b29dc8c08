''' <summary>
''' The visit report's address stickers (Ctrl+S in the grid opens their panel): the customers of
''' the report, one sticker each, printed across and down the page as the panel's page set-up
''' gives it, in characters and lines of a fixed-width font.
''' </summary>
Partial Class FrmCustomerVisitReport
    ''' <summary>
    ''' Builds one sticker per distinct customer from the bound grid into LstSticker, then prints
    ''' them through SKPrint1, whose PrintPage handler lays them out page by page. StickerNo is the
    ''' shared cursor: the click resets it to 0 before printing, and each page moves it past the
    ''' stickers it draws.
    ''' </summary>
    Dim StickerNo As Integer

    Private Sub CmdStickerPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStickerPrint.Click
        LstSticker.Items.Clear()
        If Msf.DataSource IsNot Nothing Then
            Dim Seen As New List(Of Double)
            For I As Integer = 1 To Msf.Rows.Count - 1
                ' The customer lines (Rno1 0) carry the address; product lines do not.
                Dim Code As Double = Val(Msf(I, "TCusCode") & "")
                ' Rows with a non-zero Rno1, a code of 0 or below (a blank code reads as 0), or a
                ' code already seen are skipped, so a customer on rows 3 and 7 gets one sticker.
                If Val(Msf(I, "Rno1") & "") <> 0 Or Code <= 0 Or Seen.Contains(Code) Then Continue For
                Seen.Add(Code)
                With LstSticker.Items.Add(Trim(Msf(I, "CusName") & ""))
                    .SubItems.Add(Trim(Msf(I, "Address") & ""))
                    .SubItems.Add(Trim(Msf(I, "Area") & ""))
                    .SubItems.Add(Trim(Msf(I, "City") & ""))
                    .SubItems.Add(Trim(Msf(I, "Cell") & ""))
                End With
            Next
        End If
        If LstSticker.Items.Count = 0 Then MsgBox("No Customer to Print") : Exit Sub
        StickerNo = 0
        SKPrint1.Print()
    End Sub

    Private Sub SKPrint1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim F As New Font("Courier New", IIf(Val(TxtFontSize.Text) > 0, Val(TxtFontSize.Text), 10))
        ' Each line's height is the page height split by lines per page: a page 1100 high with 55
        ' lines gives 20 per line.
        Dim LineH As Single = e.PageBounds.Height / Math.Max(1, Val(TxtNoLinesPerPageH.Text))
        ' Averaging ten W's gives one character's width, since the font is fixed-width.
        Dim CharW As Single = e.Graphics.MeasureString(New String("W"c, 10), F).Width / 10
        Dim Across As Integer = Math.Max(1, Val(TxtNoLblPerPageV.Text)), Down As Integer = Math.Max(1, Val(TxtNoLblPerPageH.Text))
        Dim Letters As Integer = Math.Max(1, Val(TxtNoLettersPerLblV.Text)), Lines As Integer = Math.Max(1, Val(TxtNoLinesPerLblH.Text))
        ' The label pitch adds the spacing to the label size: 30 letters plus 2 spaces at width 8
        ' gives 256.
        Dim Wide As Single = (Letters + Val(TxtNoSpacePerLblV.Text)) * CharW, High As Single = (Lines + Val(TxtNoSpacePerLblH.Text)) * LineH
        For L As Integer = 0 To Across * Down - 1
            If StickerNo >= LstSticker.Items.Count Then Exit For
            ' Labels fill across, then down: with 3 across, L = 4 sits in column 1 of row 1.
            Dim X As Single = Val(TxtLeft.Text) + (L Mod Across) * Wide, Y As Single = Val(TxtTop.Text) + (L \ Across) * High
            Dim Line As Integer = 0
            For Each S As ListViewItem.ListViewSubItem In LstSticker.Items(StickerNo).SubItems
                ' Blank fields use no line, and fields past the label's line count are dropped.
                If Trim(S.Text) = "" Or Line >= Lines Then Continue For
                e.Graphics.DrawString(Microsoft.VisualBasic.Left(Trim(S.Text), Letters), F, Brushes.Black, X, Y + Line * LineH)
                Line += 1
            Next
            StickerNo += 1
        Next
        ' Another page is asked for while stickers remain.
        e.HasMorePages = StickerNo < LstSticker.Items.Count
    End Sub

    ''' <summary>Delete leaves the chosen customer's sticker out.</summary>
    Private Sub LstSticker_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSticker.KeyDown
        If e.KeyCode = Keys.Delete And LstSticker.SelectedItems.Count > 0 Then LstSticker.Items.Remove(LstSticker.SelectedItems(0))
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        PanelStickerPrint.Visible = False
        Msf.Focus()
    End Sub
End Class
