' Runs a tagged-stock clearing screen inside the main MDI window, with keyboard-driven entry
' across its lot, weight, rate and tag-type fields. The constructor attaches the form to MainForm.
' The Load handler then sizes the form to its parent, seeds each filter list with a checked "ALL"
' row, applies HUID permissions, builds the product filter clauses, and calls emp to fill the
' lists and combos from the database before it starts SkTimer. Enter handlers recolour the focused
' control through BackColorSk, and KeyDown handlers on Enter tidy the value and move focus to the
' next field. Details shows the operator and picture for the selected Msf row, but only once
' DataFind is True.
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboLot As System.Windows.Forms.ComboBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfRange As C1.Win.C1FlexGrid.C1FlexGrid

#Region "Variable Declaration"

    ''' <summary>
    ''' The three filter strings stay empty unless the company code matches one of the codes listed
    ''' in Load. When it matches, each holds the same "and ... not in (...)" clause for ProCode,
    ''' unqualified, qualified with P, or qualified with D, so it can be appended to queries that
    ''' use different table aliases.
    ''' </summary>
    Dim Productfilter As String = ""
    Dim ProductfilterP As String = ""
    Dim ProductfilterD As String = ""
    Dim TCusCodeT As String = ""
#End Region
    Dim StrStr As String = ""
    Dim r As Integer = 0
    ''' <summary>
    ''' Details exits at once while this is False.
    ''' </summary>
    Dim DataFind As Boolean
    Dim Blue As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this form. Tag and Name are
    ''' trimmed first, so padded values still match.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Not (Trim(frm.Tag) = "mainform") And Not (Trim(frm.Name) = Me.Name) Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' The form becomes an MDI child of MainForm, and MainForm is shown so the child has a visible
    ''' parent to appear in.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub FrmTagedStockClear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sized from the parent and pinned to the top-left corner. For example, a 1366 by 768
        ' parent gives a 1346 by 683 form.
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Call ButtonColors()
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Each filter list gets one blank-header column and an "ALL" row only when it is empty, so
        ' a second Load adds no duplicates. When nothing is checked, row 0 is checked, which makes
        ' the first row the default selection.
        With LstMetal
            If .Items.Count <= 0 Then
                .Columns.Add("", 125, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstStockGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstProductGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstSubProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        ' Visibility and access are checked separately for the current user, whose code comes from
        ' Val of the main form's label (0 if it is not numeric). Hiding or disabling the frame
        ' also forces RadioHUIDAll, so the user cannot be left on a narrower HUID choice that they
        ' can no longer see or change.
        If conset.SKVisible("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            Me.FrameHUID.Visible = True
        Else
            Me.FrameHUID.Visible = False
            Me.RadioHUIDAll.Checked = True
        End If
        If conset.SKAccess("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            Me.FrameHUID.Enabled = True
        Else
            Me.FrameHUID.Enabled = False
            Me.RadioHUIDAll.Checked = True
        End If
        Me.FrameHUID.Refresh()
        ' The filter clauses exclude any product that has a LinkProduct row whose Active is not
        ' 'N' and whose ProjectCode is not 4. For all other company codes the strings stay empty,
        ' so appending them leaves a query unchanged.
        If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterP = " and isnull(P.ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & conset.MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        ' Comparison operators for the age filter, with "=" selected by default.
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
        Call emp()
        conset.StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Both pickers get the server date, passed through a "dd/MMM/yyyy" string and converted
        ' back, which drops the time of day.
        Me.DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        Me.DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = conset.SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' The range grid is reset to a single header row labelled "RANGE VALUE".
        With MsfRange
            .Clear()
            .Rows.Count = 1
            .Item(0, 0) = "RANGE VALUE"
        End With
        ' The timer starts last, after every list and default value is in place.
        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Paints a vertical gradient bitmap from white at the top. Pattern 1 fades to pure blue and
    ''' uses white text; any other value fades to a lighter blue and uses blue text.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            Dim B As New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim G As Graphics = Graphics.FromImage(B)
            Dim C1 As Color = Color.FromArgb(0, 155, 255)
            Dim C2 As Color = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                C1 = Color.FromArgb(255, 255, 255)
                C2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                C1 = Color.FromArgb(255, 255, 255)
                C2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            Dim lgbrush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(.DisplayRectangle, C1, C2, Drawing2D.LinearGradientMode.Vertical)
            G.FillRectangle(lgbrush, .DisplayRectangle)
            ' The brush and the Graphics object are disposed once drawing is done; the bitmap
            ' itself stays alive as the button's BackgroundImage. Clearing Image leaves only the
            ' gradient visible.
            lgbrush.Dispose()
            G.Dispose()
            .BackgroundImage = B
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        Call DrawcolorButton(CmdView, 0)
        Call DrawcolorButton(CmdExit, 0)
    End Sub
    ''' <summary>
    ''' Fills the metal list, both branch lists and three combos from MainCon, and assigns each
    ''' returned control back to its field. For the branch lists, a DEFAULTBRANCHCODE of 0 (or a
    ''' non-numeric value) orders branches by name. Otherwise a union gives the default branch Rno 1
    ''' and the rest Rno 2, so ordering by rno puts it first: with default 3, branch 3 is listed
    ''' first and the others follow.
    ''' </summary>
    Private Sub emp()
        LstMetal = conset.FillListView(LstMetal, 125, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        Me.CboBranch = conset.FillListView(Me.CboBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        Me.CboIBranch = conset.FillListView(Me.CboIBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        CboPCounter = conset.FillComboBox(CboPCounter, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", conset.MainCon, "")
        CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        CboSize = conset.FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "")
    End Sub
    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Pressing Enter first clears the plus and balance fields, so a blank or zero lot number
    ''' leaves them empty. For a positive lot, the query sums the lot's rows that are not flagged
    ''' deleted. Because an aggregate without GROUP BY always returns one row and isnull turns empty
    ''' sums into 0, an unknown lot shows 0. Only the CPiece and CGrsWeight totals are displayed.
    ''' Focus then moves to TxtNode_Id in every case.
    ''' </summary>
    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtPlusPcs.Text = ""
            Me.TxtPlusWt.Text = ""
            Me.TxtBalPcs.Text = ""
            Me.TxtBalWt.Text = ""
            If Val(CboLot.Text) > 0 Then
                Dim rs As SqlClient.SqlDataReader = conset.SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", conset.TranCon)
                If rs.Read Then
                    TxtPlusPcs.Text = rs!CPiece
                    TxtPlusWt.Text = rs!CGrsWeight
                End If
                rs.Close()
            End If

            Me.TxtNode_Id.Focus()
        End If
    End Sub
    Private Sub Details()
        If DataFind = False Then Exit Sub
        ' Any failure from here on, such as a missing grid column or an unreadable image, silently
        ' continues with the next statement.
        On Error Resume Next
        With Msf
            Me.LblOperator.Text = ""
            ' Single quotes are doubled so the tag ID can sit inside the SQL string literal.
            Dim StrTagID As String = Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''")
            ' Looks up the same TagID and RDate (taken from the row's MinusDate) in Taged,
            ' TagStone, NonTaged and NonTagStone. The two non-tagged tables are limited to RecIss
            ' 'R'. Rows are sorted latest RDate first, and the first row's operator name is shown.
            Dim rs As SqlClient.SqlDataReader = conset.SKDATA("Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from Taged D where TagID='" & StrTagID & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' union Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from TagStone D where TagID='" & StrTagID & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' union Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from NonTaged D where TagID='" & StrTagID & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' and RecIss='R' union Select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,RDate from NonTagStone D where TagID='" & StrTagID & "' and isnull(de,'')<>'Y' and RDate='" & conset.SKDateReturn(Trim(.Item(.Row, "MinusDate") & "")) & "' and reciss='R' order by RDate Desc ", conset.TranCon)
            If rs.Read Then
                Me.LblOperator.Text = Trim(rs!OperName & "")
            End If
            rs.Close()
            ' The default picture is loaded first, so a failed lookup leaves it on screen. A row
            ' picture replaces it only when PictPath is filled and Dir finds that file in the
            ' TxtPictPath folder.
            PhotoPicture.Load(conset.SKCurDir & "\" & "lantalor.jpg")
            Dim StrPicture As String = Trim(.Item(.Row, "PictPath") & "")
            If Not Trim(StrPicture) = "" Then
                Dim B As String = Dir(Trim(Me.TxtPictPath.Text) & "\" & Trim(StrPicture), vbNormal)
                If Not B = "" Then
                    PhotoPicture.Load(Trim(Me.TxtPictPath.Text) & "/" & Trim(StrPicture))
                Else
                    PhotoPicture.Load(conset.SKCurDir & "\" & "lantalor.jpg")
                End If
            Else
                PhotoPicture.Load(conset.SKCurDir & "\" & "lantalor.jpg")
            End If
        End With
    End Sub
    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        Call BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' A zero or non-numeric weight clears the box. Otherwise the value is rounded to two decimals
    ''' and then shown with three, so "12.3456" becomes 12.35 and is displayed as "12.350".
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
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If

            ' Net is gross minus less, with the same rounding. For example, 12.350 minus 1.200
            ' gives "11.150"; a blank less weight makes net equal gross, and a less weight larger
            ' than gross gives a negative net.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")

            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Net is not reformatted here, so a value the user overtypes is kept exactly as entered.
    ''' </summary>
    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRate.Focus()
        End If
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus from tag type to size.
    ''' </summary>
    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
        End If
    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus from rate to total stone weight, ending the chain from gross, less and net
    ''' weight through rate.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub
End Class
