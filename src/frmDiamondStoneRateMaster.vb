' Imports the Color members so that Aqua, Transparent and White can be used without qualification.
' The form is a filter screen for customer wastage, making and hallmark charges on diamond and
' stone products. Load fills the metal, branch, party, size and product lists from MainCon and
' seeds the charge-unit combos. Add lays out the entry grid, checks the first party and hands
' control to the party list's key handler. In the subproduct list, F1 loads subproducts for the
' checked products, and Enter turns the checked rows into the shared procode string, passes it to
' FillDatas and moves on to the size list.
Imports System.Drawing.Color

Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChkStock As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkMaster As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents CboPCW As System.Windows.Forms.ComboBox

    Dim r As Integer = 0
    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click


    End Sub
    ''' <summary>
    ''' Str is typed Object, so the BackColor assignment is late-bound and works on any control that
    ''' has that property. Pattern 1 gives the focus highlight (Aqua), 2 gives Transparent, and any
    ''' other value gives White.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Transparent
        Else
            Str.backcolor = White
        End If
    End Sub
    ''' <summary>
    ''' The form is made an MDI child of MainForm, and MainForm is shown so that the child has a
    ''' visible container.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub frmDiamondStoneRateMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Size and KeyPreview are reset each time the form is activated, so a manual resize does
        ' not survive switching away and back.
        Me.Width = 1250 : Me.Height = 650 : Me.KeyPreview = True
    End Sub
    Private Sub frmDiamondStoneRateMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub
    ''' <summary>
    ''' Both filters stay empty unless Load sets them for the company codes listed there. They are
    ''' appended directly to SQL text: Productfilter uses the unqualified ProCode column and
    ''' ProductfilterD the D.-aliased one.
    ''' </summary>
    Dim Productfilter As String = "", ProductfilterD As String = ""
    Private Sub frmDiamondStoneRateMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650 : SkTimer.Enabled = True
        Me.KeyPreview = True
        ' For these company codes only, products that appear in the main database's LinkProduct
        ' table are excluded. The excluded rows are those whose Active flag is not 'N' and whose
        ' ProjectCode is not 4.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        ' Each charge-unit combo gets the same five units and starts on the first one, "%".
        With CboWas
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboMC
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboHm
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboPCW
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")
            ' The piece/gram/carat combo starts on CARAT, at index 2.
            .Text = .Items(2)
        End With

        With CboWasPlus
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboMCPlus
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboHMPlus
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With

        LstBranch = FillCheckedListBox(LstBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL BRANCH")
        LstParty = FillCheckedListBox(LstParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE'", MainCon, "ALL PARTY")
        LstSize = FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "ALL SIZE")
        ' For these codes, the product list keeps only products with an active 'D' subproduct
        ' whose subcode is in the DIAMONDSUBCODES parameter text, or with any active 'T'
        ' subproduct. This code list has two more entries than the one checked in the F1 branch of
        ' LstSubProduct_KeyDown.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            Dim str As String = ""
            str = "Select Procode from SubProduct where isnull(Active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ") "
            str = str & " union Select Procode from SubProduct where isnull(Active,'')<>'N' and isnull(metal,'') in ('T') "
            LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') and Procode in(" & str & ") order by ProName", MainCon, "ALL")
        Else
            LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "ALL")
        End If
        LblTrans.Text = "CUSTOMER Wastage / Making Charges / HallMarkCharges"
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        TxtWasPlus.Text = ""
        TxtMCPlus.Text = ""
        TxtHMPlus.Text = ""
        With Msf
            .Top = 388
            .Left = 8
            .Width = 1233
            .Height = 227
            .Refresh()
        End With
        ' Entmode is shared state; 1 is set here before the party step runs.
        Entmode = 1
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            ' Columns with zero width (PCo, SCod, Purity) are present but not visible.
            .Columns.Add("PCo", 0, HorizontalAlignment.Right)
            .Columns.Add("SCod", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 45, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 0, HorizontalAlignment.Right)
            .Columns.Add("PWeight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 100, HorizontalAlignment.Right)
            .Columns.Add("Making", 65, HorizontalAlignment.Right)
            .Columns.Add("Others", 65, HorizontalAlignment.Right)
        End With
        ' A party list with fewer than two items is reloaded. When it has at least two, the first
        ' item is checked before the party key handler is called directly with E1.
        If LstParty.Items.Count < 2 Then
            LstParty = FillCheckedListBox(LstParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE'", MainCon, "ALL PARTY")
        End If
        If LstParty.Items.Count > 1 Then
            LstParty.SetItemCheckState(0, CheckState.Checked)
        End If
        LstParty_KeyDown(LstParty, E1)
    End Sub

    ''' <summary>
    ''' Exit minimizes the form rather than closing it, so its state stays for the next visit. It
    ''' then shows MainForm.Picture1 and calls ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' All five checked lists share the Aqua highlight on entry.
    ''' </summary>
    Private Sub LstSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Enter, LstBranch.Enter, LstParty.Enter, LstProduct.Enter, LstSize.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstSubProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        ' procode is cleared on every key press, so both the Enter path and the F1 path start from
        ' an empty code list.
        procode = ""
        If e.KeyCode = 13 Then
            Dim i As Integer = 0
            With ListSubProduct
                .Clear()
                .Items.Clear()
                .Columns.Add("SubProduct", 500)
                ' Item 0 is the ALL entry. When it is checked, the summary list shows only "ALL"
                ' and the codes are taken from the product list further down.
                If LstSubProduct.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    For i = 1 To LstSubProduct.Items.Count - 1
                        If LstSubProduct.GetItemChecked(i) = True Then
                            ' Items are read as "Name`Code". The text before the backtick is
                            ' displayed, and Val of the text after it is appended to procode. For
                            ' example, "RING`12" then "CHAIN`7" show RING and CHAIN and give
                            ' procode "12,7".
                            .Items.Add(Mid(Trim(LstSubProduct.Items(i)), 1, InStr(Trim(LstSubProduct.Items(i)), "`") - 1))
                            If Trim(procode) <> "" Then procode = procode & ","
                            procode = procode & Val(Trim(Mid(LstSubProduct.Items(i), InStr(Trim(LstSubProduct.Items(i)), "`") + 1)))
                        End If
                    Next
                End If
            End With
            ' With ALL subproducts checked, procode is rebuilt from LstProduct, so here it holds
            ' product codes rather than subcodes.
            If LstSubProduct.GetItemChecked(0) = True Then
                procode = ""
                Dim q As Integer = 0
                Dim obj As CheckedListBox = LstProduct
                With obj
                    For q = 0 To .Items.Count - 1
                        ' Checking product row 0 selects every row. The ALL row itself is skipped
                        ' by the text test below, and chk is set whenever any row qualifies.
                        If .GetItemChecked(q) = True Or .GetItemChecked(0) = True Then
                            chk = True
                            If UCase(Trim(.Items(q))) <> "ALL" Then
                                If Trim(procode) <> "" Then procode = procode & ","
                                procode = procode & Val(Trim(Mid(.Items(q), InStr(Trim(.Items(q)), "`") + 1)))
                            End If
                        End If
                    Next
                End With
            End If
            ' If no codes were collected, the method returns without loading data or moving focus.
            If Trim(procode) = "" Then Exit Sub
            Dim Qty1 As String
            ' Product codes go through a subquery mapping them to subcodes, for example "and
            ' subcode in(Select subcode from SubProduct where procode in(12,7))". Direct subcodes
            ' give "and d.subcode in(12,7)".
            If LstSubProduct.GetItemChecked(0) = True Then
                Qty1 = " and subcode in(Select subcode from SubProduct where procode in(" & Trim(procode) & ")) "
            Else
                Qty1 = " and d.subcode in(" & Trim(procode) & ") "
            End If
            FillDatas(ProductfilterD & " " & Qty1)
            LstSize = FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from sizemaster where isnull(active,'')<>'N' order by SizeName", MainCon, "ALL")
            ' A size list of at most two items (ALL plus one size) is auto-checked and passed
            ' straight to the size handler. Otherwise focus moves there so the user can choose.
            If LstSize.Items.Count <= 2 Then
                LstSize.SetItemCheckState(0, CheckState.Checked)
                LstSize_KeyDown(LstSize, e)
            Else
                LstSize.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim k As Integer = 0
            With LstProduct
                For k = 0 To .Items.Count - 1
                    If .GetItemChecked(k) = True Or .GetItemChecked(0) = True Then
                        chk = True
                        If UCase(Trim(.Items(k))) <> "ALL" Then
                            If Trim(procode) <> "" Then procode = procode & ","
                            procode = procode & Val(Trim(Mid(.Items(k), InStr(Trim(.Items(k)), "`") + 1)))
                        End If
                    End If
                Next
            End With
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                Dim str As String = ""
                ' For these codes, 'T' subproducts of the chosen products are combined with the
                ' 'D' subproducts listed in DIAMONDSUBCODES, sorted by name. Productfilter is
                ' appended to both halves.
                str = "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('T') and Procode in(" & Trim(procode) & ") " & Productfilter & " "
                str = str & " union all select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D') and subcode in(" & Trim(SKPARAMCONTROL("DIAMONDSUBCODES", "ParamText")) & ") and Procode in(" & Trim(procode) & ") " & Productfilter & " "
                str = str & " order by SubProName"
                LstSubProduct = FillCheckedListBox(LstSubProduct, str, MainCon, "ALL")
            Else
                ' Otherwise every active 'D' or 'T' subproduct of the chosen products is listed.
                LstSubProduct = FillCheckedListBox(LstSubProduct, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and Procode in(" & Trim(procode) & ") " & Productfilter & " and isnull(metal,'') in ('D','T') order by SubProName", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TxtFrWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After SkCheck is called with mode 2, focus moves on with a Tab keystroke only if
            ' SkChk is True. SkChk is then reset so that the next Enter starts from False.
            SkCheck(sender, 2)
            If SkChk = True Then
                SendKeys.Send("{Tab}")
                SkChk = False
            End If
        End If
    End Sub

End Class
