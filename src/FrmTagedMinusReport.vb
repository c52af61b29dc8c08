' Implements a report screen for tagged stock that is shown inside the MDI main form. On load it
' sizes itself to that form, seeds each filter list with a checked "ALL" entry, fills the branch,
' metal, counter, tag type and size selectors, and shows or locks the HUID option for the current
' user. For a fixed set of company codes it builds three product-exclusion SQL fragments and keeps
' them in fields for later queries. Enter-key handlers move focus through the entry fields,
' normalize weights and pull lot totals. Details shows the operator and picture for the current
' grid row, but only once DataFind is set.
Imports System.Data.SqlClient

Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three forms of the same LinkProduct exclusion, for no table alias, alias P and alias D. They
    ''' stay empty unless Load matches the company code, so appending them to a query then adds
    ''' nothing.
    ''' </summary>
    Dim Productfilter As String = ""
    Dim ProductfilterP As String = ""
    Dim ProductfilterD As String = ""
    Dim TCusCodeT As String = ""
    Dim StrStr As String = ""
    Dim r As Integer = 0
    ''' <summary>
    ''' Gates Details: while False, selecting rows does no lookups or picture loads.
    ''' </summary>
    Dim DataFind As Boolean
    Dim Blue As C1.Win.C1FlexGrid.CellStyle

    Friend WithEvents CboLot As System.Windows.Forms.ComboBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfRange As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Size and position are set again on every activation, not only at load, and then the other
    ''' child forms are minimized.
    ''' </summary>
    Private Sub FrmTagedMinusReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form whose trimmed Tag is not "mainform" and whose Name differs from
    ''' this form's. Because the test is by Name, a second instance of this form is left as it is.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    ''' <summary>
    ''' MdiParent must be set before the form is shown, and MainForm is shown so the child has a
    ''' visible parent.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' The size is relative to the main form, for example a main form 1024 wide and 768 high gives
    ''' 1004 by 683.
    ''' </summary>
    Private Sub FrmTagedMinusReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        ButtonColors()
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Each list gets its column and "ALL" row only when empty, so running Load again does not
        ' duplicate them, and "ALL" is checked when nothing else is.
        With LstMetal
            If .Items.Count <= 0 Then
                .Columns.Add("", 125, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstStockGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstProductGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstSubProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        ' When the user may not see the HUID frame, "All" is forced so a hidden choice cannot
        ' narrow the report.
        If conset.SKVisible("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            FrameHUID.Visible = True
        Else
            FrameHUID.Visible = False
            RadioHUIDAll.Checked = True
        End If
        ' Access is checked separately from visibility, so the frame can be visible but disabled;
        ' "All" is forced in that case too.
        If conset.SKAccess("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            FrameHUID.Enabled = True
        Else
            FrameHUID.Enabled = False
            RadioHUIDAll.Checked = True
        End If
        FrameHUID.Refresh()
        ' The company code is trimmed and upper-cased before it is compared with the fixed list,
        ' so case and padding in the stored code do not matter.
        If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
            ' Leaves out products listed in LinkProduct whose Active is not 'N' and whose
            ' ProjectCode is not 4. Null codes count as 0 on both sides.
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterP = " and isnull(P.ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        ' Comparison operators for the age filter, with "=" as the default.
        With CboAge
            .Items.Clear()
            .Items.Add("=")
            .Items.Add(">")
            .Items.Add(">=")
            .Items.Add("<")
            .Items.Add("<=")
            .Items.Add("<>")
            .Text = .Items(0)
        End With

        emp()
        conset.StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' The server date is formatted to a string and then converted back into a date, so only
        ' the date part is kept.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = conset.SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' Leaves the range grid with just its header row.
        MsfRange.Clear()
        MsfRange.Rows.Count = 1
        MsfRange(0, 0) = "RANGE VALUE"
        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Paints a vertical gradient bitmap the size of the button, white at the top. Pattern 1 ends
    ''' in deep blue with white text; any other value ends in lighter blue with blue text. The
    ''' starting colours are overwritten in both branches.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        Dim imageButton As Bitmap
        Dim grafx As Graphics
        Dim LG As Drawing2D.LinearGradientBrush
        With Str
            imageButton = New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            grafx = Graphics.FromImage(imageButton)
            Dim Color1 As Color = Color.FromArgb(0, 155, 255)
            Dim Color2 As Color = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                Color1 = Color.FromArgb(255, 255, 255)
                Color2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                Color1 = Color.FromArgb(255, 255, 255)
                Color2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            ' The brush and graphics are disposed once the fill is done, but the bitmap is kept as
            ' the button's background image. Image is cleared so only the gradient shows.
            LG = New Drawing2D.LinearGradientBrush(.DisplayRectangle, Color1, Color2, Drawing2D.LinearGradientMode.Vertical)
            grafx.FillRectangle(LG, .DisplayRectangle)
            LG.Dispose()
            grafx.Dispose()
            .BackgroundImage = imageButton
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        DrawcolorButton(CmdView, 0)
        DrawcolorButton(CmdExit, 0)
    End Sub
    Private Sub emp()
        LstMetal = conset.FillListView(LstMetal, 125, "select MetalName Name,MetalCode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        ' With DEFAULTBRANCHCODE at 0 or empty, branches are listed by name. Otherwise the default
        ' branch gets Rno 1 and the others Rno 2, so with default 3, branch 3 comes first. The
        ' query sorts only by rno, so the other branches keep no set order.
        CboBranch = conset.FillListView(CboBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        ' Same branch query as above, for the second branch selector.
        CboIBranch = conset.FillListView(CboIBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        ' Each combo is filled from a Name/Code query over active rows only, where Active is not
        ' 'N'.
        CboPCounter = conset.FillComboBox(CboPCounter, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' order by StockGroup", conset.MainCon, "")
        CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType with (nolock) where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        CboSize = conset.FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "")
    End Sub
    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter clears the plus and balance boxes first, so a lot number of 0 or text leaves them
    ''' blank. Focus then moves on in every case.
    ''' </summary>
    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            If Val(CboLot.Text) > 0 Then
                Dim RcdLot As SqlDataReader
                ' The sums are wrapped in isnull, so a lot with no rows, or only rows marked
                ' de='Y', still returns one row of zeros. Only the C columns are shown.
                RcdLot = conset.SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", conset.TranCon)
                If RcdLot.Read Then
                    TxtPlusPcs.Text = RcdLot.Item("CPiece")
                    TxtPlusWt.Text = RcdLot.Item("CGrsWeight")
                End If
                ' The reader is closed here so the shared transaction connection is free for the
                ' next query.
                RcdLot.Close()
            End If
            TxtNode_Id.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Builds everything from the grid's current row. On Error Resume Next makes any failure, such
    ''' as a missing column, no matching row or a bad image file, skip that statement and carry on.
    ''' </summary>
    Private Sub Details()
        If Not DataFind Then Exit Sub
        On Error Resume Next
        Dim SKS As String
        Dim RcdTemp As SqlDataReader
        With Msf
            LblOperator.Text = ""
            ''TagOut StockIn StockOut
            RcdTemp = conset.SKDATA("Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from Taged D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' union " & _
                             "Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from TagStone D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' union " & _
                             "Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from NonTaged D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' and RecIss='R' union " & _
                             "Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from NonTagStone D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' and reciss='R' order by RDate Desc ", conset.TranCon)
            If RcdTemp.Read Then
                LblOperator.Text = Trim(RcdTemp.Item("OperName") & "")
            End If
            ' The default image is loaded first so the previous row's photo never stays on screen.
            PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
            SKS = Trim(.Item(.Row, "PictPath") & "")
            If Trim(SKS) <> "" Then
                ' Existence is checked with Dir on the folder from TxtPictPath plus the file name.
                ' A missing file or empty PictPath falls back to the default image.
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(SKS)) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(SKS))
                Else
                    PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
                End If
            Else
                PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
            End If
        End With
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' A zero or non-numeric entry is blanked. Otherwise the value is rounded to two decimals and
    ''' shown with three, for example 12.3456 becomes 12.35 and then "12.350".
    ''' </summary>
    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.00")), "0.000")
            End If
            TxtLessWt.Focus()
        End If
    End Sub
    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Less weight is rounded the same way as gross weight.
    ''' </summary>
    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If
            ' Net is gross minus less, rounded the same way. A blank box counts as 0, so gross 10
            ' with no less weight gives "10.000", and 12.350 less 1.200 gives "11.150".
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub
    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        ' Enter-key chain: net weight goes to rate, tag type to size and rate to total stone
        ' weight.
        If e.KeyCode = Keys.Enter Then TxtRate.Focus()
    End Sub
    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then CboSize.Focus()
    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtTotStWt.Focus()
    End Sub
End Class
