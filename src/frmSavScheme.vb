' frmSavScheme: the savings scheme master (table Scheme in MAIN), opened by MnuScheme. It lists
' the schemes; Add starts a new one, Enter or a double click on a row brings it back for editing,
' Save writes it (a new scheme takes the next code) and Delete marks it deleted and inactive
' when no account uses it. The columns are those the savings screens read from Scheme.
Partial Public Class frmSavScheme
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each list item is written as "NAME`CODE"; Save stores only the part after the backtick, and
    ''' the double click maps the stored code back to these same strings.
    ''' </summary>
    Private Sub frmSavScheme_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboWeightCash.Items.AddRange(New Object() {"CASH`C", "WEIGHT`W"})
        CboMetal.Items.AddRange(New Object() {"GOLD`G", "SILVER`S"})
        ' Clicking Add on load clears the fields and fills the grid, so the form opens ready for a
        ' new scheme.
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' An empty scheme code gives Val 0, which Save takes to mean a new scheme.
        For Each T As TextBox In New TextBox() {TxtSchemeCode, TxtSchemeName, TxtYearControl, TxtNoIns, TxtInsAmount, TxtFirstInsAmount, TxtMaturityDays, TxtInterest}
            T.Text = ""
        Next
        ' Item 0 of each list sets the defaults: CASH and GOLD.
        CboWeightCash.Text = CboWeightCash.Items(0) : CboMetal.Text = CboMetal.Items(0)
        ChkActive.Checked = True : ChkNewSavAllow.Checked = True
        ChkFixedScheme.Checked = False : ChkSeperateNo.Checked = False : ChkDrawScheme.Checked = False
        ' The first column is aliased Code because the double click reads it by that name. Rows
        ' with de = 'Y' are hidden, and a null de counts as not deleted.
        Msf.DataSource = SKTable("select schemecode Code,SchemeName,No_Ins,Ins_Amount,First_Ins_Amount,MaturityDays,Interest,WeightCash,Metal,YearControl,Active,NewSavAllow,FixedScheme,SeperateNo,DrawScheme from Scheme where isnull(de,'')<>'Y' order by schemecode", MainStr)
        TxtSchemeName.Focus()
    End Sub

    ''' <summary>Enter moves on to the next field.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSchemeCode.KeyDown, TxtSchemeName.KeyDown, TxtYearControl.KeyDown, TxtNoIns.KeyDown, TxtInsAmount.KeyDown, TxtFirstInsAmount.KeyDown, TxtMaturityDays.KeyDown, TxtInterest.KeyDown, CboWeightCash.KeyDown, CboMetal.KeyDown
        ' The focus moves forward through tab stops, into nested controls, and wraps from the last
        ' field back to the first.
        If e.KeyCode = Keys.Enter Then SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>Brings the scheme of the grid's row back into the fields.</summary>
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        ' Rows below 1 are skipped, leaving the fields as they are.
        If Msf.Row < 1 Then Exit Sub
        ' An empty Code cell becomes 0 through Val before the lookup.
        Dim Dt As DataTable = SKTable("select * from Scheme where schemecode=@Code", MainStr, "@Code", CInt(Val(Msf.Item(Msf.Row, "Code") & "")))
        If Dt.Rows.Count = 0 Then Exit Sub
        Dim R As DataRow = Dt.Rows(0)
        TxtSchemeCode.Text = R("schemecode") & "" : TxtSchemeName.Text = R("SchemeName") & "" : TxtYearControl.Text = R("YearControl") & ""
        TxtNoIns.Text = R("No_Ins") & "" : TxtInsAmount.Text = R("Ins_Amount") & "" : TxtFirstInsAmount.Text = R("First_Ins_Amount") & ""
        TxtMaturityDays.Text = R("MaturityDays") & "" : TxtInterest.Text = R("Interest") & ""
        ' Only a stored "W" (in any case) shows WEIGHT; anything else, including null, shows CASH.
        ' Metal works the same way with "S".
        CboWeightCash.Text = IIf(UCase(R("WeightCash") & "") = "W", "WEIGHT`W", "CASH`C")
        CboMetal.Text = IIf(UCase(R("Metal") & "") = "S", "SILVER`S", "GOLD`G")
        ' Active and NewSavAllow are ticked unless the stored value is "N", so null counts as
        ' ticked. The next three are ticked only for "Y".
        ChkActive.Checked = UCase(R("Active") & "") <> "N" : ChkNewSavAllow.Checked = UCase(R("NewSavAllow") & "") <> "N"
        ChkFixedScheme.Checked = UCase(R("FixedScheme") & "") = "Y" : ChkSeperateNo.Checked = UCase(R("SeperateNo") & "") = "Y"
        ChkDrawScheme.Checked = UCase(R("DrawScheme") & "") = "Y"
        TxtSchemeName.Focus()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Enter on the grid loads the row through the double-click code.
        If e.KeyCode = Keys.Enter Then Msf_DoubleClick(Msf, e)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Trim(TxtSchemeName.Text) = "" Then MsgBox("Please Fill SchemeName") : TxtSchemeName.Focus() : Exit Sub
        If Val(TxtNoIns.Text) <= 0 Then MsgBox("Invalid No.Ins") : TxtNoIns.Focus() : Exit Sub
        ' With a typed code that has no row in Scheme, the insert branch below uses that code as
        ' given.
        Dim Code As Integer = Val(TxtSchemeCode.Text)
        ' The next code is the highest code plus one, counting deleted schemes too. For example, a
        ' maximum of 7 gives 8, and an empty table gives 1.
        If Code = 0 Then Code = CInt(SKTable("select isnull(max(schemecode),0)+1 from Scheme", MainStr).Rows(0)(0))
        ' Values holds name/value pairs in turn. The codes come from after the backtick: for
        ' "WEIGHT`W", InStr gives 7 and Mid from 8 gives "W".
        Dim Values() As Object = {"@Code", Code, "@Name", UCase(Trim(TxtSchemeName.Text)), "@YearControl", Trim(TxtYearControl.Text),
            "@NoIns", CInt(Val(TxtNoIns.Text)), "@InsAmount", Val(TxtInsAmount.Text), "@FirstInsAmount", Val(TxtFirstInsAmount.Text),
            "@MaturityDays", CInt(Val(TxtMaturityDays.Text)), "@Interest", Val(TxtInterest.Text),
            "@WeightCash", Mid(CboWeightCash.Text, InStr(CboWeightCash.Text, "`") + 1), "@Metal", Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1),
            "@Active", IIf(ChkActive.Checked, "Y", "N"), "@NewSavAllow", IIf(ChkNewSavAllow.Checked, "Y", "N"), "@FixedScheme", IIf(ChkFixedScheme.Checked, "Y", "N"),
            "@SeperateNo", IIf(ChkSeperateNo.Checked, "Y", "N"), "@DrawScheme", IIf(ChkDrawScheme.Checked, "Y", "N")}
        ' The update also sets de to 'N', so saving over the code of a deleted scheme brings it
        ' back into the grid.
        If SKTable("select schemecode from Scheme where schemecode=@Code", MainStr, "@Code", Code).Rows.Count > 0 Then
            SKExecute("update Scheme set SchemeName=@Name,YearControl=@YearControl,No_Ins=@NoIns,Ins_Amount=@InsAmount,First_Ins_Amount=@FirstInsAmount,MaturityDays=@MaturityDays,Interest=@Interest," &
                "WeightCash=@WeightCash,Metal=@Metal,Active=@Active,NewSavAllow=@NewSavAllow,FixedScheme=@FixedScheme,SeperateNo=@SeperateNo,DrawScheme=@DrawScheme,de='N' where schemecode=@Code", MainStr, Values)
        Else
            ' A new scheme starts with CurrentNo at 0.
            SKExecute("insert into Scheme (schemecode,SchemeName,YearControl,No_Ins,Ins_Amount,First_Ins_Amount,MaturityDays,Interest,WeightCash,Metal,Active,NewSavAllow,FixedScheme,SeperateNo,DrawScheme,CurrentNo,de)" &
                " values (@Code,@Name,@YearControl,@NoIns,@InsAmount,@FirstInsAmount,@MaturityDays,@Interest,@WeightCash,@Metal,@Active,@NewSavAllow,@FixedScheme,@SeperateNo,@DrawScheme,0,'N')", MainStr, Values)
        End If
        MsgBox("Scheme Code : " & Code)
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim Code As Integer = Val(TxtSchemeCode.Text)
        If Code = 0 Then MsgBox("Select the Scheme") : Exit Sub
        ' This check runs against the transaction database (TranStr), while Scheme itself is read
        ' from MainStr.
        If SKTable("select SavNo from SavMaster where schemecode=@Code and isnull(de,'')<>'Y'", TranStr, "@Code", Code).Rows.Count > 0 Then MsgBox("Savings Exist for this Scheme") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ' The row is kept and only flagged, so its code stays counted by the max+1 in Save.
        SKExecute("update Scheme set de='Y',Active='N' where schemecode=@Code", MainStr, "@Code", Code)
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
