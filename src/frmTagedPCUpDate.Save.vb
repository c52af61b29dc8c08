' Saves the tag shown on the form, either as new barcode tags when EntMode is 1 or as a
' replacement for an existing tag when EntMode is 2. save() checks the form's combo codes and the
' user's rights, then prices the item from net weight, purity, wastage, making and hallmark
' charges, the metal rate and the stone lines in LstAdd. It asks for confirmation through the
' shared FrmMsgBox before writing anything. It then opens one connection on MainStr and one on
' TranStr, each with its own transaction, finds a free tag number, and inserts one main row plus
' one row per stone line. A runtime error after that point jumps to ErrLine, which rolls both
' transactions back; otherwise both are committed and the form is reloaded through the Add and lot
' handlers.
Imports System.Data.SqlClient
Imports System.IO


Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads form-level state as well as writing it: EntMode, Flag, PRG, the P* purchase fields,
    ''' PlusRate, Taged, AlpNumericTag and MsgReturn are shared with the lot and product handlers,
    ''' so what those handlers left behind decides what is saved. Combo boxes carry "name `code"
    ''' text, and nearly every code used below is Val of the text after the backtick. With no
    ''' backtick, InStr returns 0, so the whole text goes to Val and a plain name gives 0.
    ''' </summary>
    Private Sub save()
        ' mTran and SqlCmd1 belong to SqlCon, which is opened on TranStr. MyTran and SqlCmd belong
        ' to mCon, which is opened on MainStr. Tag and stone rows and BControl go through SqlCmd1;
        ' product tag counters go through SqlCmd.
        Dim mTran As SqlTransaction
        Dim SqlCon As SqlConnection
        Dim SqlCmd As SqlCommand
        Dim SqlCmd1 As SqlCommand

        ' These strings hold the movement history of the tag being edited: stock, transfer, branch
        ' receipt and issue transport. They are read from the old row in edit mode and written
        ' unchanged onto the replacement rows, so an edit does not lose where the piece has been.
        Dim StrTranBranch As String = ""
        Dim TranCompCode As String
        Dim StrTranDate As String = ""
        Dim StrTranTime As String = ""
        Dim StrTranYearControl As String = ""
        Dim TranRecIss As String
        Dim TranRefNo As String
        Dim StrBRecdDate As String
        Dim StrBRecdTime As String
        Dim StrBRecdYearControl As String
        Dim StrBRecdRecIssNo As String
        Dim StrBRecdRefNo As String
        Dim StrBRecdBranch As String
        Dim StrBRecdCompCode As String
        Dim StrILRNo As String
        Dim StrILRPort As String
        Dim StrILRDate As String
        Dim StrINo_Bags As String
        Dim StrIFormType As String
        Dim StrIFormNo As String
        Dim StrISendRefNo As String
        Dim StockBranch As String
        Dim StockCompCode As String
        Dim StockDate As String
        Dim StockBranchTo As String
        Dim StockRefNo As String
        Dim StockTime As String
        Dim StockYearControl As String

        Dim rsTagedPC As SqlDataReader
        Dim rsTagedPCCom As SqlDataReader
        Dim rsTaged As SqlDataReader
        Dim rsDateSession As SqlDataReader
        Dim MyTran As SqlTransaction
        Dim mCon As SqlConnection
        ' TagRepair receives the numeric tagno of the row being replaced. Edit mode inserts with
        ' it so the number stays the same across the edit.
        Dim TagRepair As Double
        Dim TagPer As Integer
        Dim MetalCode As String
        Dim ProCode As Integer
        Dim SubCodeCount As Integer
        Dim Purity As Double
        Dim PurityWt As Double

        Dim NetAmount As Double
        Dim TagNumber As Double
        Dim UPPriceRemarks As String
        Dim TagBacthINo As String
        Dim SKEANCode As String
        Dim rsBcontrol As SqlDataReader
        ' Sno is the next BControl RefNo. Every row written in one save, main and stone alike,
        ' uses this same value.
        Dim Sno As Double
        Dim TransStarted As Integer
        Dim BulkRateFlag As Boolean
        Dim BulkRateApply As Boolean
        Dim SSEANCode As Integer = 0
        ' StrAvail gathers the TagIDs written in this run for the final message.
        Dim StrAvail As String = ""
        Dim StrTagNoGen As Boolean
        ' MultyBatchTag is the number of passes of the insert loop, that is, how many tags one
        ' save creates.
        Dim MultyBatchTag As Integer
        Dim FixWastageCustomerCode As Double
        Dim RecCount As Integer
        Dim ListCount As Integer
        Dim ChrPos As Integer
        ' Every string starts empty, so any field not found in the source row, or any field on the
        ' add path, goes out as an empty string or, after Val, as 0.
        TranRefNo = ""
        StrILRPort = ""
        StrILRNo = ""
        TranCompCode = ""
        TranRecIss = ""
        StrBRecdDate = ""
        StrBRecdTime = ""
        StrBRecdYearControl = ""
        StrBRecdRecIssNo = ""
        StrBRecdRefNo = ""
        StrBRecdBranch = ""
        StrBRecdCompCode = ""
        StrILRDate = ""
        StrINo_Bags = ""
        StrIFormType = ""
        StrIFormNo = ""
        StrISendRefNo = ""
        StockDate = ""
        StockTime = ""
        StockBranch = ""
        StockCompCode = ""
        StockYearControl = ""
        StockRefNo = ""
        StockBranchTo = ""

        SKEANCode = ""
        ' Calc is called before any box is read. Net weight is then set to gross minus less at
        ' three decimals: 12.500 gross with 0.750 less gives 11.750.
        Calc()
        TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.000")), "0.000")
        ' PurRate starts from the purchase cost box at two decimals. On the edit path it is
        ' replaced by the stored value.
        PurRate = Format(Val(TxtPurCost1.Text), "0.00")

        ' A PRG held in PurCostPRG takes priority. When that is blank, the first character of the
        ' PRG combo is used, so "Abc" gives "A".
        If Trim(PurCostPRG) = "" Then
            PRG = Trim(Mid(Trim(CboPRG.Text), 1, 1))
        Else
            PRG = Trim(PurCostPRG)
        End If

        ' EntMode is set to 2 just before the privilege check, so the check takes the edit branch
        ' and requires EditCnt above zero.
        EntMode = 2

        'Checking Priviledge
        If EntMode = 2 Then


            If EditCnt <= 0 Then
                MsgBox("You Are Not Authorised for Edit")
                Exit Sub
            End If


            ' The existing live TagedPC row (de not 'Y') supplies the purchase-side values and the
            ' movement history. Quotes in the tag text are doubled so the text stays inside the
            ' SQL literal.
            rsTagedPC = SKDATA("Select * from TagedPC where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
            If rsTagedPC.Read Then

                ' These assignments overwrite the purchase values taken from the boxes above. An
                ' edit therefore keeps what was stored, not what the purchase boxes show now.
                PWasPer = Val(rsTagedPC.Item("PWasPer") & "")
                PWasFix = Val(rsTagedPC.Item("PWasFix") & "")
                PWasGM = Val(rsTagedPC.Item("PWasGM") & "")
                PWasPcs = Val(rsTagedPC.Item("PWasPcs") & "")
                PMCPer = Val(rsTagedPC.Item("PMCPer") & "")
                PMCFix = Val(rsTagedPC.Item("PMCFix") & "")
                PMCGM = Val(rsTagedPC.Item("PMCGM") & "")
                PMCPcs = Val(rsTagedPC.Item("PMCPcs") & "")
                PHMPer = Val(rsTagedPC.Item("PHMPer") & "")
                PHMFix = Val(rsTagedPC.Item("PHMFix") & "")
                PHMGM = Val(rsTagedPC.Item("PHMGM") & "")
                PHMPcs = Val(rsTagedPC.Item("PHMPcs") & "")
                PRate = Val(rsTagedPC.Item("PRate") & "")
                PurRate = Val(rsTagedPC.Item("PurRate") & "")
                PPurity = Val(rsTagedPC.Item("PPurity") & "")
                PRG = UCase(Trim(rsTagedPC.Item("PRG") & ""))

                ' Numeric columns pass through Val into String variables, so a missing value
                ' becomes "0" rather than "". This is why later tests use Val(...) = 0 for these
                ' fields and blank tests only for the date, time and text fields.
                StockBranch = Val(rsTagedPC.Item("StockBranch") & "")
                If Trim(rsTagedPC.Item("StockDate") & "") <> "" Then
                    ' Dates are kept as dd/MMM/yyyy text and times as hh:mm tt text so they can be
                    ' pasted into the insert as quoted literals. An empty column leaves the string
                    ' empty, and the insert then falls back to a current value or leaves the
                    ' column out.
                    StockDate = Format(rsTagedPC.Item("StockDate"), "dd/MMM/yyyy")
                End If
                If Trim(rsTagedPC.Item("StockTime") & "") <> "" Then
                    StockTime = Format(rsTagedPC.Item("StockTime"), "hh:mm tt")
                End If
                StockYearControl = Trim(rsTagedPC.Item("StockYearControl") & "")
                StockBranchTo = Val(rsTagedPC.Item("StockRecIssNo") & "")
                StockRefNo = Val(rsTagedPC.Item("StockRefNo") & "")
                StockCompCode = Trim(rsTagedPC.Item("StockCompCode") & "")

                StrTranBranch = Val(rsTagedPC.Item("TransBranch") & "")
                If Trim(rsTagedPC.Item("TransDate") & "") <> "" Then
                    StrTranDate = Format(rsTagedPC.Item("TransDate"), "dd/MMM/yyyy")
                End If
                If Trim(rsTagedPC.Item("TransTime") & "") <> "" Then
                    StrTranTime = Format(rsTagedPC.Item("TransTime"), "hh:mm tt")
                End If
                StrTranYearControl = Trim(rsTagedPC.Item("TransYearControl") & "")
                TranRecIss = Val(rsTagedPC.Item("TransRecIssNo") & "")
                TranRefNo = Val(rsTagedPC.Item("TransRefNo") & "")
                TranCompCode = Trim(rsTagedPC.Item("TransCompCode") & "")

                If Trim(rsTagedPC.Item("BRecdDate") & "") <> "" Then
                    StrBRecdDate = Format(rsTagedPC.Item("BRecdDate"), "dd/MMM/yyyy")
                End If
                If Trim(rsTagedPC.Item("BRecdTime") & "") <> "" Then
                    StrBRecdTime = Format(rsTagedPC.Item("BRecdTime"), "hh:mm tt")
                End If

                StrBRecdYearControl = Trim(rsTagedPC.Item("BRecdYearControl") & "")
                StrBRecdRecIssNo = Val(rsTagedPC.Item("BRecdRecIssNo") & "")
                StrBRecdRefNo = Val(rsTagedPC.Item("BRecdRefNo") & "")
                StrBRecdBranch = Val(rsTagedPC.Item("BRecdBranch") & "")
                StrBRecdCompCode = Trim(rsTagedPC.Item("BRecdCompCode") & "")

                StrILRNo = Trim(rsTagedPC.Item("ILRNo") & "")
                StrILRPort = Val(rsTagedPC.Item("ITransPort") & "")
                If Trim(rsTagedPC.Item("ILRDate") & "") <> "" Then
                    StrILRDate = Format(rsTagedPC.Item("ILRDate"), "dd/MMM/yyyy")
                End If
                StrINo_Bags = Val(rsTagedPC.Item("INo_Bags") & "")
                StrIFormType = Trim(rsTagedPC.Item("IFormType") & "")
                StrIFormNo = Trim(rsTagedPC.Item("IFormNo") & "")
                StrISendRefNo = Val(rsTagedPC.Item("ISendRefNo") & "")

            Else
                ' When there is no live TagedPC row, a Taged row flagged RE, AS or PS supplies the
                ' same fields. If neither table has the tag, the values taken from the boxes stay
                ' in place and the movement strings stay empty.
                rsTagedPC = SKDATA("Select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                                   " and isnull(Flag,'') in('RE','AS','PS') and isnull(de,'')<>'Y' ", TranCon)
                If rsTagedPC.Read Then

                    PWasPer = Val(rsTagedPC.Item("PWasPer") & "")
                    PWasFix = Val(rsTagedPC.Item("PWasFix") & "")
                    PWasGM = Val(rsTagedPC.Item("PWasGM") & "")
                    PWasPcs = Val(rsTagedPC.Item("PWasPcs") & "")
                    PMCPer = Val(rsTagedPC.Item("PMCPer") & "")
                    PMCFix = Val(rsTagedPC.Item("PMCFix") & "")
                    PMCGM = Val(rsTagedPC.Item("PMCGM") & "")
                    PMCPcs = Val(rsTagedPC.Item("PMCPcs") & "")
                    PHMPer = Val(rsTagedPC.Item("PHMPer") & "")
                    PHMFix = Val(rsTagedPC.Item("PHMFix") & "")
                    PHMGM = Val(rsTagedPC.Item("PHMGM") & "")
                    PHMPcs = Val(rsTagedPC.Item("PHMPcs") & "")
                    PRate = Val(rsTagedPC.Item("PRate") & "")
                    PurRate = Val(rsTagedPC.Item("PurRate") & "")
                    PPurity = Val(rsTagedPC.Item("PPurity") & "")
                    PRG = UCase(Trim(rsTagedPC.Item("PRG") & ""))

                    StockBranch = Val(rsTagedPC.Item("StockBranch") & "")
                    If Trim(rsTagedPC.Item("StockDate") & "") <> "" Then
                        StockDate = Format(rsTagedPC.Item("StockDate"), "dd/MMM/yyyy")
                    End If
                    If Trim(rsTagedPC.Item("StockTime") & "") <> "" Then
                        StockTime = Format(rsTagedPC.Item("StockTime"), "hh:mm tt")
                    End If
                    StockYearControl = Trim(rsTagedPC.Item("StockYearControl") & "")
                    StockBranchTo = Val(rsTagedPC.Item("StockRecIssNo") & "")
                    StockRefNo = Val(rsTagedPC.Item("StockRefNo") & "")
                    StockCompCode = Trim(rsTagedPC.Item("StockCompCode") & "")

                    StrTranBranch = Val(rsTagedPC.Item("TransBranch") & "")
                    If Trim(rsTagedPC.Item("TransDate") & "") <> "" Then
                        StrTranDate = Format(rsTagedPC.Item("TransDate"), "dd/MMM/yyyy")
                    End If
                    If Trim(rsTagedPC.Item("TransTime") & "") <> "" Then
                        StrTranTime = Format(rsTagedPC.Item("TransTime"), "hh:mm tt")
                    End If
                    StrTranYearControl = Trim(rsTagedPC.Item("TransYearControl") & "")
                    TranRecIss = Val(rsTagedPC.Item("TransRecIssNo") & "")
                    TranRefNo = Val(rsTagedPC.Item("TransRefNo") & "")
                    TranCompCode = Trim(rsTagedPC.Item("TransCompCode") & "")

                    If Trim(rsTagedPC.Item("BRecdDate") & "") <> "" Then
                        StrBRecdDate = Format(rsTagedPC.Item("BRecdDate"), "dd/MMM/yyyy")
                    End If
                    If Trim(rsTagedPC.Item("BRecdTime") & "") <> "" Then
                        StrBRecdTime = Format(rsTagedPC.Item("BRecdTime"), "hh:mm tt")
                    End If

                    StrBRecdYearControl = Trim(rsTagedPC.Item("BRecdYearControl") & "")
                    StrBRecdRecIssNo = Val(rsTagedPC.Item("BRecdRecIssNo") & "")
                    StrBRecdRefNo = Val(rsTagedPC.Item("BRecdRefNo") & "")
                    StrBRecdBranch = Val(rsTagedPC.Item("BRecdBranch") & "")
                    StrBRecdCompCode = Trim(rsTagedPC.Item("BRecdCompCode") & "")

                    StrILRNo = Trim(rsTagedPC.Item("ILRNo") & "")
                    StrILRPort = Val(rsTagedPC.Item("ITransPort") & "")
                    If Trim(rsTagedPC.Item("ILRDate") & "") <> "" Then
                        StrILRDate = Format(rsTagedPC.Item("ILRDate"), "dd/MMM/yyyy")
                    End If
                    StrINo_Bags = Val(rsTagedPC.Item("INo_Bags") & "")
                    StrIFormType = Trim(rsTagedPC.Item("IFormType") & "")
                    StrIFormNo = Trim(rsTagedPC.Item("IFormNo") & "")
                    StrISendRefNo = Val(rsTagedPC.Item("ISendRefNo") & "")
                End If

            End If

        Else
            'Checking Priviledge
            If AddCnt <= 0 Then
                MsgBox("You Are Not Authorised for Add")
                Exit Sub
            End If
            'Date Session
            rsDateSession = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
            If rsDateSession.Read Then

                If Trim(rsDateSession.Item("Dates") & "") <> "" Then
                    DtpDate.Value = CDate(Format(rsDateSession.Item("Dates"), "dd/MMM/yyyy"))
                    DateValid = True
                Else
                    MsgBox("Date Session Failed")
                    DateValid = False
                    Me.Close()
                    Exit Sub
                End If
            Else
                MsgBox("Date Session Failed")
                Me.Close()
                Exit Sub
            End If
            ' The listed company codes skip the server-date comparison. Any other code must
            ' confirm a bill date that differs from ServerDate. The default button is No, and
            ' choosing it cancels the save.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" _
                Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then

            Else
                If DtpDate.Value <> ServerDate Then
                    If MsgBox("Mis Matching Date " & vbCrLf & "Server Date : " & Format(ServerDate, "dd/MMM/yyyy") & vbCrLf & "Bill  Date : " & Format(DtpDate.Value, "dd/MMM/yyyy") & vbCrLf & "Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Gold rate and purity always come from the boxes. In edit mode they replace the stored
        ' PRate and PPurity that were just read.
        PRate = Format(Val(TxtGoldRate.Text), "0.00")
        PPurity = Format(Val(TxtPurity.Text), "0.00")

        CompanyCode = ""
        ' Zero, negative or non-numeric pieces stop the save before any lookup.
        If Val(TxtPcs.Text) <= 0 Then
            MsgBox("Invalid Pieces")
            Exit Sub
        End If

        TagNumber = 0
        MultyBatchTag = 1
        ' Only a new save with the multi-tag box ticked asks for a count. Blank or non-numeric
        ' input gives 0, which is reset to 1, so one tag is made.
        If EntMode = 1 Then
            If ChkMultyTag.Checked = True Then

                MultyBatchTag = Val(InputBox("Enter the No Of Tags", "S.Solsatro"))

                If MultyBatchTag = 0 Then
                    MultyBatchTag = 1
                End If

            End If
        End If

        ' The company code comes from the Branch row named by the text before the backtick, so
        ' CboBranch text must contain a backtick at this point.
        rsTagedPC = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
        If rsTagedPC.Read Then
            CompanyCode = UCase(Trim(rsTagedPC.Item("compcode") & ""))
        End If
        ' When no branch row matches, or the matching row has no company code, the logged-in
        ' compcode is used.
        If Trim(CompanyCode) = "" Then CompanyCode = UCase(Trim(compcode))

        ' The size must exist in SizeMaster with a non-zero code. That code is what is written
        ' into SizeCode on every row.
        rsTagedPC = SKDATA("Select * from SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "' ", MainCon)
        If rsTagedPC.Read Then
            SSEANCode = UCase(Trim(rsTagedPC.Item("Sizecode") & ""))
        End If
        If Val(SSEANCode) = 0 Then
            MsgBox("Invalid Size")
            CboSize.Focus()
            Exit Sub
        End If
        ' The user code label must hold a non-zero number, because it is stored as upstaff.
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If

        ' The bill date may not be later than the end of the financial year. The start of the year
        ' is checked only for new tags.
        If DtpDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpDate.Focus()
            Exit Sub
        End If
        If EntMode = 1 Then
            If DtpDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
                MsgBox("Mis Matching Financial Year")
                DtpDate.Focus()
                Exit Sub
            End If
        End If

        ' Product, sub-product and branch must each give a non-zero code after the backtick. These
        ' codes are written into Procode, SubCode and Branch.
        If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid ProName")
            Exit Sub
        End If
        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid SubProName")
            Exit Sub
        End If
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        If Val(TxtRateId.Text) = 0 And Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
            MsgBox("Invalid Input")
            Exit Sub
        End If


        Dim BulkRate As String
        Dim MetalRate As Double
        Dim TaxLevel As Double
        Dim WasAmt As Double
        Dim AddLess As Double
        Dim MCAmount As Double
        Dim HMAmount As Double
        Dim TotAmt As Double

        Dim TaxAmount1 As Double
        Dim TotAmount1 As Double
        Dim TaxAmount2 As Double
        Dim NetAmount1 As Double

        ' Every price part starts at zero for each save.
        BulkRate = ""
        Purity = 0
        TaxLevel = 0
        AddLess = 0
        MetalRate = 0
        WasAmt = 0
        TotAmt = 0
        MCAmount = 0
        HMAmount = 0
        NetAmount = 0
        NetAmount1 = 0
        TotAmount1 = 0
        TaxAmount1 = 0
        TaxAmount2 = 0
        FixWastageCustomerCode = 0

        BulkRateFlag = False
        BulkRateApply = False

        ' Stone-line tax is summed first. Each line's sub-product (SubItems 9) leads to the tax of
        ' its product's category. An amount of 1234.567 at tax 3 is rounded to 1234.57, and 3
        ' percent of that, 37.0371, is kept to one decimal as 37.0. Lines marked "D" in SubItems
        ' 10 add to TaxAmount1; all other lines add to TaxAmount2.
        For RecCount = 0 To LstAdd.Items.Count - 1
            TaxLevel = 0
            BulkRate = "Select (Select top 1 Tax from Category where CategoryCode=" & _
                        "(Select top 1 Category from Product where ProCode=D.ProCode)) Tax "
            BulkRate = BulkRate & " from SubProduct D where subcode =" & Val(LstAdd.Items(RecCount).SubItems(9).Text)

            rsTagedPCCom = SKDATA(BulkRate, MainCon)
            If rsTagedPCCom.Read Then
                If rsTagedPCCom.Item("Tax") Is DBNull.Value = False Then
                    TaxLevel = rsTagedPCCom.Item("Tax")
                End If
            End If

            ' "X = 0 = False" is read as (X = 0) = False, which means X is not zero. A line with
            ' no tax rate or no amount adds nothing.
            If TaxLevel = 0 = False And Val(LstAdd.Items(RecCount).SubItems(7).Text) = 0 = False Then

                If UCase(Trim(LstAdd.Items(RecCount).SubItems(10).Text)) = "D" Then
                    TaxAmount1 = Val(TaxAmount1) + Val(Format(Val(Val(Val(Format(Val(LstAdd.Items(RecCount).SubItems(7).Text), "0.00")) * Val(TaxLevel)) / 100), "0.0"))
                Else
                    TaxAmount2 = Val(TaxAmount2) + Val(Format(Val(Val(Val(Format(Val(LstAdd.Items(RecCount).SubItems(7).Text), "0.00")) * Val(TaxLevel)) / 100), "0.0"))
                End If
            End If

        Next RecCount
        TaxLevel = 0

        ' A sub-product whose SalCal is 'R' is priced by the bulk formula below rather than by
        ' metal value.
        rsTagedPCCom = SKDATA("Select * from SubProduct where isnull(SalCal,'')='R' and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), MainCon)
        If rsTagedPCCom.Read Then
            BulkRateApply = True
        End If

        ' If a customer named FIXWASTAGE exists, it must have a non-zero code, and its wastage
        ' slabs can set PlusRate. When there is no such customer, this whole step is skipped.
        rsTagedPCCom = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If rsTagedPCCom.Read Then
            If rsTagedPCCom.Item("CusCode") Is DBNull.Value = False Then
                FixWastageCustomerCode = Val(rsTagedPCCom.Item("cuscode"))
            End If
            If Val(FixWastageCustomerCode) = 0 Then
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If

            ' The slab chosen is the one whose weight range contains the net weight: 11.750 falls
            ' in a 10 to 15 slab. It is matched by sub-product and tag type when
            ' SubProductWiseWastage is on, and by product otherwise.
            If SubProductWiseWastage = True Then
                rsTagedPCCom = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' " & _
                    "and cuscode=" & Val(FixWastageCustomerCode) & " and " & _
                    Format((Val(TxtNetWt.Text)), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & " ", MainCon)
            Else
                rsTagedPCCom = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' " & _
                        "and cuscode=" & Val(FixWastageCustomerCode) & " and " & _
                        Format((Val(TxtNetWt.Text)), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " ", MainCon)
            End If

            ' PlusRate is written only when a slab with a RatePlus value is found. Otherwise it
            ' keeps whatever value it already had.
            If rsTagedPCCom.Read Then
                If rsTagedPCCom.Item("RatePlus") Is DBNull.Value = False Then
                    PlusRate = Format(Val(rsTagedPCCom.Item("RatePlus")), "0.00")
                End If
            End If
        End If


        ' One query follows Product, then ProductGroup, then StockGroup, then StockType, then
        ' Metal for the chosen sub-product. It returns the bulk-rate flag, stock type, metal code,
        ' purity, category and category tax. Each step uses top 1, so a missing link returns NULL,
        ' and the reads below skip NULL values.
        BulkRate = "Select D.BulkRate," & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode," & _
        "(select top 1 MetalCode from Metal where metal_code=" & _
        "(select top 1 Metal_Code from StockType where StockTypeCode="

        BulkRate = BulkRate & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
        BulkRate = BulkRate & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
        BulkRate = BulkRate & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
        BulkRate = BulkRate & "(select top 1 Metal_Code from Metal where metal_code="
        BulkRate = BulkRate & "(select top 1 Metal_Code from StockType where StockTypeCode="
        BulkRate = BulkRate & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
        BulkRate = BulkRate & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
        BulkRate = BulkRate & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
        BulkRate = BulkRate & "(select top 1 Purity from StockType where StockTypeCode="
        BulkRate = BulkRate & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
        BulkRate = BulkRate & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
        BulkRate = BulkRate & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,"
        BulkRate = BulkRate & "(Select top 1 Category from Product where ProCode=D.ProCode) Category,"
        BulkRate = BulkRate & "(Select top 1 Tax from Category where CategoryCode=" & _
                        "(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
        BulkRate = BulkRate & " from SubProduct D where subcode =" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))

        rsTagedPCCom = SKDATA(BulkRate, MainCon)
        TagPer = 0
        MetalCode = ""
        SubCodeCount = 0
        ProCode = 0
        Purity = 0
        UPPriceRemarks = ""
        ' With no sub-product row, every value keeps its zero or empty start and MetalRate is set
        ' to 0.
        If rsTagedPCCom.Read Then
            ' MetalCode is compared with "O" below. TagPer receives Metal_Code, and SubCodeCount
            ' receives the stock type code that the rate lookup is keyed on.
            If rsTagedPCCom.Item("metalcode") Is DBNull.Value = False Then
                MetalCode = rsTagedPCCom.Item("metalcode")
            End If
            If rsTagedPCCom.Item("metal_code") Is DBNull.Value = False Then
                TagPer = Val(rsTagedPCCom.Item("metal_code") & "")
            End If
            If rsTagedPCCom.Item("StockTypeCode") Is DBNull.Value = False Then
                SubCodeCount = Val(rsTagedPCCom.Item("StockTypeCode") & "")
            End If
            If rsTagedPCCom.Item("ProCode") Is DBNull.Value = False Then
                ProCode = Val(rsTagedPCCom.Item("ProCode") & "")
            End If

            If rsTagedPCCom.Item("purity") Is DBNull.Value = False Then
                Purity = rsTagedPCCom.Item("Purity")
            End If
            If rsTagedPCCom.Item("Tax") Is DBNull.Value = False Then
                TaxLevel = rsTagedPCCom.Item("Tax")
            End If
            If rsTagedPCCom.Item("Category") Is DBNull.Value = False Then
                UPPriceRemarks = rsTagedPCCom.Item("Category")
            End If

            If Trim(rsTagedPCCom.Item("BulkRate") & "") = "Y" Then
                BulkRateFlag = True
            End If
            'Bullion And Jewel Rate
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' The rate lookup uses today's date from the clock, not the bill date, and is
                ' keyed by stock type. For the second group of company codes, product 1 or 25 uses
                ' stock type 26 instead.
                MetalRate = Format(Val(bullionJewel(CDate(Now.ToString("dd/MMM/yyyy")), SubCodeCount, "SRate")), "0.00")

            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then

                If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                    MetalRate = Format(Val(bullionJewel(CDate(Now.ToString("dd/MMM/yyyy")), 26, "SRate")), "0.00")
                Else
                    MetalRate = Format(Val(bullionJewel(CDate(Now.ToString("dd/MMM/yyyy")), SubCodeCount, "SRate")), "0.00")
                End If
            Else

                MetalRate = Format(Val(bullionJewel(CDate(Now.ToString("dd/MMM/yyyy")), SubCodeCount, "SRate")), "0.00")

            End If


            ' MetalRate is taken from the gold rate box, so the price uses the rate the form
            ' shows.
            MetalRate = Val(TxtGoldRate.Text)

            ' A zero rate stops the save unless the metal code is "O".
            If Val(MetalRate) = 0 And MetalCode <> "O" Then
                MsgBox("Invalid Rate Master")
                Exit Sub
            End If

            ' A slab PlusRate is added as an amount: a rate of 5000 with PlusRate 50 gives
            ' 5050.00.
            If Val(PlusRate & "") <> 0 Then
                MetalRate = Format((Val(MetalRate) + Val(PlusRate & "")), "0.00")
            ElseIf Val(AddLess & "") <> 0 Then
                MetalRate = Format((Val(MetalRate) + (Val(MetalRate) * (Val(AddLess & "") / 100))), "0.00")
            End If

        Else
            MetalRate = 0
        End If

        'waste Amount
        If Val(TxtWasPer.Text) = 0 = False Then
            ' Wastage weight uses the first non-zero basis in this order: percent, fixed, per
            ' gram, per piece. At net 10.000 and 8 percent it is 0.800. At 0.05 per gram it is
            ' 0.500. When all four are zero, the per-piece product is 0.
            WasAmt = Format((Val(Format((Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000"))), "0.000")
        ElseIf Val(TxtWasFix.Text) = 0 = False Then
            WasAmt = Format((Val(Format(Val(TxtWasFix.Text), "0.000"))), "0.000")
        ElseIf Val(TxtWasgm.Text) = 0 = False Then
            WasAmt = Format((Val(Format((Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000"))), "0.000")
        Else
            WasAmt = Format((Val(Format((Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000"))), "0.000")
        End If


        TxtRate.Text = Val(TxtGoldRate.Text)
        ' A zero or empty purity is written back into the box as 100, so pricing then treats the
        ' metal as full purity.
        If Val(TxtPurity.Text) = 0 Then
            TxtPurity.Text = 100
        End If
        ' Wastage is scaled to purity: 0.800 at purity 91.6 becomes 0.7328, kept as 0.733.
        If Val(WasAmt) <> 0 Then
            WasAmt = Format(((WasAmt * Val(TxtPurity.Text)) * 0.01), "0.000")
        End If

        TotAmt = Val(WasAmt) * Val(TxtRate.Text)
        'Making Charge Amount
        If Val(TxtMCper.Text) = 0 = False Then
            ' A percent making charge is net weight times percent over 100, priced at the rate and
            ' rounded to whole units: net 10 at 12 percent and rate 5000 gives 1.2 × 5000 = 6000.
            ' A fixed charge is the amount itself, per gram multiplies net weight, and per piece
            ' multiplies pieces.
            MCAmount = Format((Val(Val((Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100))) * Val(TxtRate.Text)), "0")
        ElseIf Val(TxtMCfix.Text) = 0 = False Then
            MCAmount = Format(Val(TxtMCfix.Text), "0")
        ElseIf Val(TxtMCgm.Text) = 0 = False Then
            MCAmount = Format((Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
        Else
            MCAmount = Format((Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
        End If

        'Hollmark
        If Val(TxtHMper.Text) = 0 = False Then
            ' Hallmark uses the same four bases, the same order and the same whole-unit rounding
            ' as the making charge.
            HMAmount = Format((Val(Val((Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100))) * Val(TxtRate.Text)), "0")
        ElseIf Val(TxtHMfix.Text) = 0 = False Then
            HMAmount = Format(Val(TxtHMfix.Text), "0")
        ElseIf Val(TxtHMgm.Text) = 0 = False Then
            HMAmount = Format((Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
        Else
            HMAmount = Format((Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
        End If

        'Total Amount
        PurityWt = 0

        ' Bulk-rate items carry no metal value: the price is the charges plus pieces times rate
        ' id. Tax is taken on that sum. Diamond and stone amounts are added only after the tax,
        ' because their tax was already summed per line.
        If BulkRateApply = True Then
            'tax Level Calculation
            'Bulk Rate
            NetAmount = Format(((Val(HMAmount) + Val(MCAmount) + Val(TotAmount1) + Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
            NetAmount1 = Format(Val(Format(Val(Val(Val(NetAmount) * Val(TaxLevel)) / 100), "0.0")) + Val(TaxAmount1) + Val(TaxAmount2), "0.0")
            'Bulk Rate
            NetAmount = Format(((Val(HMAmount) + Val(MCAmount) + Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text)) + Val(TotAmount1) + Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
        Else

            ' Otherwise the metal is priced on pure weight. Net 10.000 at purity 100 gives 10.000.
            ' With wastage 0.800 and rate 5000 the metal comes to 54000, and a making charge of
            ' 6000 brings the total to 60000.00.
            PurityWt = Format(Val(Val(TxtNetWt.Text) * Val(TxtPurity.Text)) * 0.01, "0.000")


            NetAmount = Format((((Val(PurityWt) + Val(WasAmt)) * Val(MetalRate)) + Val(HMAmount) + Val(MCAmount) + Val(TotAmount1) + Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")

            ' Tax of 3 percent on 60000 gives 1800.0, plus the stone-line tax. The second
            ' NetAmount then adds diamond and stone amounts, so 2000 of stones gives 62000.00.
            NetAmount1 = Format(Val(Format(Val(Val(Val(NetAmount) * Val(TaxLevel)) / 100), "0.0")) + Val(TaxAmount1) + Val(TaxAmount2), "0.0")
            NetAmount = Format(((Val(PurityWt) + Val(WasAmt)) * Val(MetalRate)) + Val(HMAmount) + Val(MCAmount) + Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text) + Val(TotAmount1) + Val(TxtPcs.Text) * Val(TxtRateId.Text), "0.00")

        End If
        ' The tag price is net plus tax, rounded to whole units: 62000 + 1800 = 63800. It is
        ' stored as WholeSale3 on the main row and on every stone row.
        TagNumber = Format(Val(NetAmount) + Val(NetAmount1), "0")


        'Save or Update Coding
        If EntMode = 1 Then
            ' The question goes through the shared FrmMsgBox, and the answer comes back in
            ' MsgReturn. Only "Yes" continues to the writes.
            SKMsgBox("Do You Want Save?", "0", "1", "2", "No", "S.Solsatro")
        ElseIf EntMode = 2 Then
            SKMsgBox("Do You Want UpDate?", "0", "1", "2", "No", "S.Solsatro")
        Else
            MsgBox("Invalid Selection")
            Exit Sub
        End If
        FrmMsgBox.ShowDialog()
        TagBacthINo = ""
        ' For each charge, the boxes that do not match the chosen basis are cleared, so only one
        ' basis is stored per charge. "NO", or any other text, clears all four boxes. This runs
        ' after pricing, so the price used the boxes as they were, and it runs even when the
        ' answer was No.
        If UCase(Trim(CboWas.Text)) = "%" Then
            TxtWasgm.Text = ""
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
        ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
            TxtWasPer.Text = ""
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
        ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
            TxtWasgm.Text = ""
            TxtWasPer.Text = ""
            TxtWasPcs.Text = ""
        ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
            TxtWasgm.Text = ""
            TxtWasFix.Text = ""
            TxtWasPer.Text = ""
        ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
            TxtWasgm.Text = ""
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
        Else
            TxtWasgm.Text = ""
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
        End If
        ' The same clearing rule is applied to the making-charge boxes, according to CboMC.
        If UCase(Trim(CboMC.Text)) = "%" Then
            TxtMCgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
        ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
            TxtMCper.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
        ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
            TxtMCgm.Text = ""
            TxtMCper.Text = ""
            TxtMCpcs.Text = ""
        ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
            TxtMCgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCper.Text = ""
        ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
            TxtMCgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
        Else
            TxtMCgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
        End If

        ' The same clearing rule is applied to the hallmark boxes, according to CboHm.
        If UCase(Trim(CboHm.Text)) = "%" Then
            TxtHMgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
        ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
            TxtHMper.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
        ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
            TxtHMgm.Text = ""
            TxtHMper.Text = ""
            TxtHMpcs.Text = ""
        ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
            TxtHMgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMper.Text = ""

        ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
            TxtHMgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
        Else
            TxtHMgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
        End If

        Dim TagFlagTaged As Boolean
        Dim DeleteReason As String
        TagFlagTaged = False
        DeleteReason = ""


        If MsgReturn = "Yes" Then

            ' In edit mode the tag must still be unissued (empty idate), live, and on the same lot
            ' and lot line. The four PC tables are tried in turn, and the first match supplies
            ' TagRepair.
            If EntMode = 2 Then

                rsTaged = SKDATA("select * from TagedPC where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)

                If rsTaged.Read Then
                    TagFlagTaged = True
                    TagRepair = Val(rsTaged.Item("TagNo") & "")
                    rsTaged.Close()
                Else
                    rsTaged = SKDATA("select * from NonTagedPC where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)

                    If rsTaged.Read Then
                        TagFlagTaged = True
                        TagRepair = Val(rsTaged.Item("TagNo") & "")
                        rsTaged.Close()
                    Else

                        rsTaged = SKDATA("select * from TagStonePC where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)
                        If rsTaged.Read Then
                            TagFlagTaged = True
                            TagRepair = Val(rsTaged.Item("TagNo") & "")
                            rsTaged.Close()
                        Else
                            rsTaged = SKDATA("select * from NonTagStonePC where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)

                            If rsTaged.Read Then
                                TagFlagTaged = True
                                TagRepair = Val(rsTaged.Item("TagNo") & "")
                                rsTaged.Close()
                            Else
                                rsTaged.Close()
                            End If
                        End If
                    End If

                End If

                ' If no PC table matches, the tag may be in the non-PC tables with flag RE, AS or
                ' PS. Again the first match sets TagRepair.
                If TagFlagTaged = False Then
                    rsTaged = SKDATA("select * from Taged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                            " and isnull(Flag,'') in('RE','AS','PS')  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)
                    If rsTaged.Read Then
                        TagFlagTaged = True
                        TagRepair = Val(rsTaged.Item("TagNo") & "")
                        rsTaged.Close()
                    Else
                        rsTaged = SKDATA("select * from NonTaged where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                            " and isnull(Flag,'') in('RE','AS','PS') and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)
                        If rsTaged.Read Then
                            TagFlagTaged = True
                            TagRepair = Val(rsTaged.Item("TagNo") & "")
                            rsTaged.Close()
                        Else
                            rsTaged = SKDATA("select * from TagStone where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                                " and isnull(Flag,'') in('RE','AS','PS') and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)
                            If rsTaged.Read Then
                                TagFlagTaged = True
                                TagRepair = Val(rsTaged.Item("TagNo") & "")
                                rsTaged.Close()
                            Else
                                rsTaged = SKDATA("select * from NonTagStone where Tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                                      " and isnull(Flag,'') in('RE','AS','PS') and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & " and isnull(Lotintlineset,0)=" & Val(lblRno.Text), TranCon)
                                If rsTaged.Read Then
                                    TagFlagTaged = True
                                    TagRepair = Val(rsTaged.Item("TagNo") & "")
                                End If
                                rsTaged.Close()
                            End If
                        End If
                    End If

                End If
                ' A tag found in none of the eight tables stops the save before any connection is
                ' opened.
                If TagFlagTaged = False Then
                    MsgBox("Invalid TagID")
                    Exit Sub
                End If
            End If

            ' Taged chooses between the tagged tables (TagedPC, TagStonePC) and the non-tagged
            ' ones. For a non-tagged sub-product, its EAN code, if it has one, becomes the default
            ' number offered later.
            rsTaged = SKDATA("Select * From SubProduct where Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(Taged,'')='Y' ", MainCon)
            If rsTaged.Read Then
                Taged = True
            Else
                Taged = False
                rsTaged = SKDATA("Select * From SubProduct where Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " ", MainCon)
                If rsTaged.Read Then
                    If Trim(rsTaged.Item("Eancode") & "") <> "" Then
                        SKEANCode = UCase(Trim(rsTaged.Item("EanCode") & ""))
                    End If
                End If
            End If
            ' TransStarted stays 0 until both transactions exist, so ErrLine rolls back only when
            ' both were begun.
            TransStarted = 0

            ' From here on, any runtime error, whether in lookups, inserts or picture file copies,
            ' jumps to ErrLine.
            On Error GoTo ErrLine

            ' Tag numbers are counted per product unless the TAGNOGENERATEPRODUCTWISE parameter is
            ' "N".
            StrTagNoGen = True
            rsTaged = SKDATA("SELECT ParamText FROM PARAMCONTROL WHERE PARAMCODE='TAGNOGENERATEPRODUCTWISE'", MainCon)
            If rsTaged.Read Then
                If UCase(Trim(rsTaged.Item("ParamText") & "")) = "N" Then
                    StrTagNoGen = False
                End If
            End If
            rsTagedPC.Close()
            'Controlling TagNo
            If StrTagNoGen = False Then
                ' With the parameter set to "N", the start number is the highest TagNo across all
                ' products, so all products share one sequence. The prefix still comes from the
                ' chosen product.
                rsTaged = SKDATA("Select TagPre,(Select Max(TagNo) from Product) TagNo from Product D where Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))), MainCon)
            Else
                rsTaged = SKDATA("Select * from Product where Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))), MainCon)
            End If

            ' New tags start at 0 for the listed company codes and at 100000 for all others. A
            ' TagNo on the product row replaces this start.
            If EntMode = 1 Then
                If UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    TxtTagNo.Text = 0

                Else
                    TxtTagNo.Text = (100000)
                End If
            End If

            If rsTaged.Read Then
                If EntMode = 1 Then
                    If rsTaged.Item("TagNo") Is DBNull.Value = False Then
                        TxtTagNo.Text = Val(rsTaged.Item("tagno"))
                    End If
                End If

                ' The product's TagPre becomes the prefix joined to numeric tag numbers, in both
                ' modes.
                If rsTaged.Item("TagPre") Is DBNull.Value = False Then
                    TagBacthINo = Trim(rsTaged.Item("tagpre") & "")
                End If
            End If

            If rsTaged.IsClosed = False Then
                rsTaged.Close()
            End If
            'Checking Tag Number
            If EntMode = 1 Then
                ' For all other company codes, the start is raised to at least 100000, so a
                ' product TagNo of 250 begins at 100000.
                If UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                Else
                    If Val(TxtTagNo.Text) < 100000 Then

                        TxtTagNo.Text = 100000
                    End If
                End If
            End If
            Dim TmpTagNo As Integer
            Dim strBarCodeauto As String

            strBarCodeauto = ""
            ' mCon is opened on MainStr for Product counter updates. SqlCon is opened on TranStr
            ' for tag rows and BControl.
            mCon = New SqlConnection(MainStr)
            SqlCon = New SqlConnection(TranStr)
            mCon.Open()
            SqlCon.Open()
            ' SqlCmd is created on mCon with a query whose result is discarded. It is reused later
            ' with new CommandText for the Product updates.
            SqlCmd = New SqlCommand("Select * from sysobjects", mCon)
            rsTaged = SqlCmd.ExecuteReader
            If rsTaged.IsClosed = False Then rsTaged.Close()

            ' BControl is read before the transactions start. Its YearControl is stamped on every
            ' row, and RefNo plus 1 becomes Sno, so RefNo 41 gives 42. With no row, Sno stays 1
            ' and YearControl stays empty.
            SqlCmd1 = New SqlCommand("select * from Bcontrol", SqlCon)
            rsBcontrol = SqlCmd1.ExecuteReader
            Sno = 1

            If rsBcontrol.Read Then
                strBarCodeauto = IIf(rsBcontrol.Item("YearControl") & "" = "", "", rsBcontrol.Item("YearControl"))
                If rsBcontrol.Item("RefNo") Is DBNull.Value = False Then
                    Sno = rsBcontrol.Item("RefNo") + 1
                End If
            End If

            If rsBcontrol.IsClosed = False Then rsBcontrol.Close()

            ' Product updates run in MyTran and tag writes in mTran. Each command is bound to its
            ' transaction before any write.
            MyTran = mCon.BeginTransaction()
            mTran = SqlCon.BeginTransaction()
            TransStarted = 1

            SqlCmd.Transaction = MyTran
            SqlCmd1.Transaction = mTran

            ' A non-tagged item always gives a single row, whatever count was entered.
            If Taged = False Then
                MultyBatchTag = 1
            End If
            ' Each pass builds one column list and one value list in the same order. A column
            ' added to StrColumn must have its value appended to StrInsert at the same point, or
            ' every value after it lands in the wrong column.
            For TmpTagNo = 1 To MultyBatchTag

                StrColumn = "Rdate,"
                StrInsert = "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Maker,"
                ' Maker is the number after the backtick in the designer text. With no backtick,
                ' the whole text goes to Val.
                StrInsert = StrInsert & Val(Mid(CboDesiner.Text, InStr(CboDesiner.Text, "`") + 1)) & ","

                StrColumn = StrColumn & "GrsWeight,"
                StrInsert = StrInsert & Format(Val(TxtGrsWt.Text), "0.000") & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & Format(Val(TxtNetWt.Text), "0.000") & ","
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & Format(Val(TxtLessWt.Text), "0.000") & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & Val(TxtPcs.Text) & ","
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Val(TxtSalRate.Text) & ","
                StrColumn = StrColumn & "MCfix,"
                StrInsert = StrInsert & Format(Val(TxtMCfix.Text), "0.00") & ","
                StrColumn = StrColumn & "MCgm,"
                StrInsert = StrInsert & Format(Val(TxtMCgm.Text), "0.00") & ","
                StrColumn = StrColumn & "MCpcs,"
                StrInsert = StrInsert & Format(Val(TxtMCpcs.Text), "0.00") & ","
                StrColumn = StrColumn & "MCper,"
                StrInsert = StrInsert & Format(Val(TxtMCper.Text), "0.00") & ","
                StrColumn = StrColumn & "HMfix,"
                StrInsert = StrInsert & Format(Val(TxtHMfix.Text), "0.00") & ","
                StrColumn = StrColumn & "HMgm,"
                StrInsert = StrInsert & Format(Val(TxtHMgm.Text), "0.00") & ","
                StrColumn = StrColumn & "HMpcs,"
                StrInsert = StrInsert & Format(Val(TxtHMpcs.Text), "0.00") & ","
                StrColumn = StrColumn & "HMper,"
                StrInsert = StrInsert & Format(Val(TxtHMper.Text), "0.00") & ","
                StrColumn = StrColumn & "Wasfix,"
                StrInsert = StrInsert & Format(Val(TxtWasFix.Text), "0.000") & ","
                StrColumn = StrColumn & "Wasgm,"
                StrInsert = StrInsert & Format(Val(TxtWasgm.Text), "0.000") & ","
                StrColumn = StrColumn & "Waspcs,"
                StrInsert = StrInsert & Format(Val(TxtWasPcs.Text), "0.000") & ","
                StrColumn = StrColumn & "Wasper,"
                StrInsert = StrInsert & Format(Val(TxtWasPer.Text), "0.000") & ","

                StrColumn = StrColumn & "RateId,"
                StrInsert = StrInsert & Format(Val(TxtRateId.Text), "0.00") & ","
                ' The purchase fields go out as they are held: in edit mode these are the stored
                ' values read at the start, and in add mode whatever those shared fields already
                ' contain.
                StrColumn = StrColumn & "PurRate,"
                StrInsert = StrInsert & Format(Val(PurRate), "0.00") & ","
                StrColumn = StrColumn & "PRG,"
                StrInsert = StrInsert & "'" & Trim(PRG) & "',"
                StrColumn = StrColumn & "PWasPer,"
                StrInsert = StrInsert & Format(Val(PWasPer), "0.000") & ","
                StrColumn = StrColumn & "PWasFix,"
                StrInsert = StrInsert & Format(Val(PWasFix), "0.000") & ","
                StrColumn = StrColumn & "PWasGM,"
                StrInsert = StrInsert & Format(Val(PWasGM), "0.000") & ","
                StrColumn = StrColumn & "PWasPcs,"
                StrInsert = StrInsert & Format(Val(PWasPcs), "0.000") & ","
                StrColumn = StrColumn & "PMCPer,"
                StrInsert = StrInsert & Format(Val(PMCPer), "0.00") & ","
                StrColumn = StrColumn & "PMCFix,"
                StrInsert = StrInsert & Format(Val(PMCFix), "0.00") & ","
                StrColumn = StrColumn & "PMCGM,"
                StrInsert = StrInsert & Format(Val(PMCGM), "0.00") & ","
                StrColumn = StrColumn & "PMCPcs,"
                StrInsert = StrInsert & Format(Val(PMCPcs), "0.00") & ","
                StrColumn = StrColumn & "PHMPer,"
                StrInsert = StrInsert & Format(Val(PHMPer), "0.00") & ","
                StrColumn = StrColumn & "PHMFix,"
                StrInsert = StrInsert & Format(Val(PHMFix), "0.00") & ","
                StrColumn = StrColumn & "PHMGM,"
                StrInsert = StrInsert & Format(Val(PHMGM), "0.00") & ","
                StrColumn = StrColumn & "PHMPcs,"
                StrInsert = StrInsert & Format(Val(PHMPcs), "0.00") & ","
                StrColumn = StrColumn & "PRate,"
                StrInsert = StrInsert & Format(Val(PRate), "0.00") & ","
                StrColumn = StrColumn & "PPurity,"
                StrInsert = StrInsert & Format(Val(PPurity), "0.000") & ","
                ' WholeSale3 holds the computed tag price, net plus tax.
                StrColumn = StrColumn & "WholeSale3,"
                StrInsert = StrInsert & Format(Val(TagNumber), "0.00") & ","
                StrColumn = StrColumn & "MarketRate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn = StrColumn & "Counter,"
                StrInsert = StrInsert & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "TagType,"
                StrInsert = StrInsert & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ","
                '*****************************************************************
                StrColumn = StrColumn & "updated,"
                ' uptime is built from unpadded parts, so 9:05:07 is written as 9:5:7.
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(lblUserCode.Text) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "StoneAmt,"
                StrInsert = StrInsert & Format(Val(TxtTotStAmt.Text), "0.00") & ","
                StrColumn = StrColumn & "diamondAmt,"
                StrInsert = StrInsert & Format(Val(TxtTotDiaAmt.Text), "0.00") & ","
                StrColumn = StrColumn & "StoneWt,"
                StrInsert = StrInsert & Format(Val(TxtTotStWt.Text), "0.000") & ","
                StrColumn = StrColumn & "diamondWt,"
                StrInsert = StrInsert & Format(Val(TxtTotDiaWt.Text), "0.000") & ","
                StrColumn = StrColumn & "diaWt,"
                StrInsert = StrInsert & Format(Val(TxtTotDiaWtTot.Text), "0.000") & ","
                StrColumn = StrColumn & "diaWtCt,"
                StrInsert = StrInsert & Format(Val(TxtTotDiaWtCt.Text), "0.000") & ","
                StrColumn = StrColumn & "diaWtGm,"
                StrInsert = StrInsert & Format(Val(TxtTotDiaWtGm.Text), "0.000") & ","
                StrColumn = StrColumn & "StnWt,"
                StrInsert = StrInsert & Format(Val(TxtTotStWtTot.Text), "0.000") & ","
                StrColumn = StrColumn & "StnWtCt,"
                StrInsert = StrInsert & Format(Val(TxtTotStWtCt.Text), "0.000") & ","
                StrColumn = StrColumn & "StnWtGm,"
                StrInsert = StrInsert & Format(Val(TxtTotStWtGm.Text), "0.000") & ","
                StrColumn = StrColumn & "Stonepcs,"
                StrInsert = StrInsert & Val(TxtTotStPcs.Text) & ","
                StrColumn = StrColumn & "diamondpcs,"
                StrInsert = StrInsert & Val(TxtTotDiaPcs.Text) & ","
                StrColumn = StrColumn & "LotNo,"
                StrInsert = StrInsert & Val(CboLot.Text) & ","

                StrColumn = StrColumn & "OrderRepairNo,"

                ' OrderRepairNo and OrderNo both receive the same upper-cased order text.
                StrInsert = StrInsert & "'" & UCase(Replace(Trim(TxtOrdRepNo.Text), "'", "''")) & "',"

                StrColumn = StrColumn & "OrderNo,"

                StrInsert = StrInsert & "'" & UCase(Replace(Trim(TxtOrdRepNo.Text), "'", "''")) & "',"

                StrColumn = StrColumn & "StoneLine,"
                StrInsert = StrInsert & Val(Trim(TxtOrdLine.Text)) & ","

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_ID & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "StockBranchTo,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "Procode,"
                StrInsert = StrInsert & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "SizeCode,"
                StrInsert = StrInsert & Val(SSEANCode) & ","

                StrColumn = StrColumn & "OpenCloseSet,"
                ' Only the first letter of the settings combo is stored, upper-cased. The
                ' certificate combo below is handled the same way.
                StrInsert = StrInsert & "'" & UCase(Mid(Trim(CboSettings.Text), 1, 1)) & "',"
                StrColumn = StrColumn & "LotIntLineSet,"
                StrInsert = StrInsert & Val(lblRno.Text) & ","

                StrColumn = StrColumn & "Certificate,"
                StrInsert = StrInsert & "'" & UCase(Mid(Trim(CboCertificate.Text), 1, 1)) & "',"
                StrColumn = StrColumn & "ProjectCode,"
                ' ProjectCode 4 matches the project code used in the DateSession lookups.
                StrInsert = StrInsert & "4,"
                StrColumn = StrColumn & "Flag,"
                ' Flag is the value left by the lot handler, either "PS" or whatever it held
                ' before.
                StrInsert = StrInsert & "'" & Flag & "',"


                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'" & "R" & "',"

                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                Dim NewTagno As String = ""

                ' An alphanumeric tag is built from the fourth character of Node_ID followed by
                ' the server time as ddMMyyHHmmss, 13 characters in all. TxtTagNo is reset to 0,
                ' so the first pass counts 1 and the tag ends in "01".
                If AlpNumericTag = True Then
                    If EntMode = 1 Then
                        ' The select needs at least one row in Code. With none, both transactions
                        ' are rolled back and the save stops.
                        rsTaged = SKDATA("Select GetDate() ServerDates from Code", MainCon)

                        If rsTaged.Read Then
                            TxtTagNo.Text = "0"

                            TagBacthINo = Mid(Trim(Node_ID), 4, 1) & Format(rsTaged.Item("ServerDates"), "ddMMyyHHmmss")

                        Else
                            MsgBox("Generate Error Kindly ReTry")
                            MyTran.Rollback()
                            mTran.Rollback()
                            mCon.Close()
                            SqlCon.Close()
                            Exit Sub

                        End If

                        If rsTaged.IsClosed = False Then rsTaged.Close()
                    End If
                End If

                ' For a new numeric tag, the product counter is first set to the current start
                ' number inside MyTran. The final number is written again once the loop below
                ' finds a free one.
                If EntMode = 1 Then
                    If AlpNumericTag = False Then
                        SqlCmd.CommandText = "update Product set Tagno=" & Val(TxtTagNo.Text) & " where Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                        SqlCmd.ExecuteNonQuery()
                    End If
                    ' The loop repeats until a tag number is free. Each Continue Do returns here,
                    ' where a manual entry is asked for again or the automatic number is raised by
                    ' one.
                    Do
                        If ChkManualTag.Checked = True Then
                            ' A blank manual entry, or Cancel, rolls back both transactions and
                            ' stops the save.
                            TxtTagNo.Text = UCase(Trim(InputBox("Enter The Number", "S.Solsatro")))
                            If Trim(TxtTagNo.Text) = "" Then
                                MyTran.Rollback()
                                mTran.Rollback()
                                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "S.Solsatro")
                                mCon.Close()
                                SqlCon.Close()
                                Exit Sub
                            End If

                            ' A manual number is refused if any live row in the four PC tables
                            ' already uses it, and the user is asked again.
                            rsTaged = SKDATA("Select * from TagedPC with (nolock) where TagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                            If rsTaged.Read Then
                                MsgBox("This TagID " & Trim(TxtTagNo.Text) & " Already Exist")
                                Continue Do
                            Else

                                rsTaged = SKDATA("Select * from TagStonePC with (nolock) where TagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                If rsTaged.Read Then
                                    MsgBox("This TagID " & Trim(TxtTagNo.Text) & " Already Exist")
                                    Continue Do
                                Else

                                    rsTaged = SKDATA("Select * from NonTagedPC with (nolock) where TagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                    If rsTaged.Read Then
                                        MsgBox("This TagID " & Trim(TxtTagNo.Text) & " Already Exist")
                                        Continue Do
                                    Else

                                        rsTaged = SKDATA("Select * from NonTagStonePC with (nolock) where TagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                        If rsTaged.Read Then
                                            MsgBox("This TagID " & Trim(TxtTagNo.Text) & " Already Exist")
                                            Continue Do
                                        Else
                                            NewTagno = TxtTagNo.Text
                                        End If

                                    End If
                                End If
                            End If

                        Else
                            ' TxtTagNo holds text, so + 1 converts it to a number under Option
                            ' Strict Off: "100250" becomes 100251, and "0" becomes 1.
                            TxtTagNo.Text = TxtTagNo.Text + 1
                        End If


                        ' For non-tagged items the user is offered the EAN code or, when there is
                        ' none, the prefix followed by the sub-product code. A non-blank answer
                        ' becomes the tag ID. Both branches below ask the same question.
                        Dim userrate As String = ""

                        If AlpNumericTag = False Then
                            If Taged = False Then
                                userrate = Trim(InputBox("Enter The Number", "S.Solsatro", IIf(Trim(SKEANCode) = "", TagBacthINo & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), Trim(SKEANCode))))
                                If Trim(userrate) <> "" Then
                                    TxtTagNo.Text = Trim(userrate)
                                    NewTagno = TxtTagNo.Text
                                End If
                            End If
                        Else
                            If Taged = False Then
                                userrate = Trim(InputBox("Enter The Number", "S.Solsatro", IIf(Trim(SKEANCode) = "", TagBacthINo & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), Trim(SKEANCode))))
                                If Trim(userrate) <> "" Then
                                    TxtTagNo.Text = Trim(userrate)
                                    NewTagno = TxtTagNo.Text
                                End If
                            End If

                        End If


                        '*************************************
                        If Val(userrate) = 0 = False Or Taged = True Or AlpNumericTag = True Then

                            ' A non-tagged item leaves the loop with the number entered. Only
                            ' tagged items go through the free-number checks below.
                            If Taged Then

                                Dim TagNoDisp As String
                                ' The display number is a manual entry as typed, an alphanumeric
                                ' one as prefix plus the counter in two digits (for example prefix
                                ' & "01"), or a numeric one as the counter itself.
                                If AlpNumericTag = True Then
                                    If ChkManualTag.Checked = True Then
                                        TagNoDisp = UCase(Trim(TxtTagNo.Text))
                                    Else
                                        TagNoDisp = TagBacthINo & Format(Val(TxtTagNo.Text), "00")
                                    End If
                                Else
                                    TagNoDisp = TxtTagNo.Text
                                End If

                                NewTagno = ""
                                If AlpNumericTag = False Then
                                    NewTagno = TagNoDisp
                                Else
                                    If Taged = False Then
                                        NewTagno = TagNoDisp
                                    Else
                                        If ChkManualTag.Checked = True Then
                                            NewTagno = TagNoDisp

                                        Else
                                            ' For these company codes an automatic alphanumeric
                                            ' tag is kept as it is.
                                            If UCase(Trim(compcode)) = "SRR69" Or _
                                            UCase(Trim(compcode)) = "SRR70" Or _
                                            UCase(Trim(compcode)) = "SRR87" Or _
                                            UCase(Trim(compcode)) = "SRR88" Then

                                                NewTagno = TagNoDisp
                                            Else


                                                ' For other codes each digit is swapped for a
                                                ' letter, "/" becomes "Z", and any other character
                                                ' is kept: "102/" becomes "JSOZ".
                                                For ChrPos = 1 To Len(Trim(TagNoDisp))

                                                    If Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "0" Then
                                                        NewTagno = NewTagno & "S"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "1" Then
                                                        NewTagno = NewTagno & "J"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "2" Then
                                                        NewTagno = NewTagno & "O"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "3" Then
                                                        NewTagno = NewTagno & "I"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "4" Then
                                                        NewTagno = NewTagno & "C"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "5" Then
                                                        NewTagno = NewTagno & "E"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "6" Then
                                                        NewTagno = NewTagno & "R"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "7" Then
                                                        NewTagno = NewTagno & "U"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "8" Then
                                                        NewTagno = NewTagno & "B"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "9" Then
                                                        NewTagno = NewTagno & "Y"
                                                    ElseIf Trim(Mid(Trim(TagNoDisp), ChrPos, 1)) = "/" Then
                                                        NewTagno = NewTagno & "Z"
                                                    Else
                                                        NewTagno = NewTagno & Trim(Mid(Trim(TagNoDisp), ChrPos, 1))
                                                    End If
                                                Next ChrPos

                                            End If
                                        End If
                                    End If
                                End If

                                ' The generated alphanumeric ID must be unused in all four PC
                                ' tables. On a clash the loop goes round again with the next
                                ' counter value.
                                If AlpNumericTag = True Then


                                    rsTaged = SKDATA("Select * from TagedPC with (nolock) where TagID='" & Replace(Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                    If rsTaged.Read Then
                                        Continue Do
                                    Else
                                        rsTaged = SKDATA("Select * from TagStonePC with (nolock) where TagID='" & Replace(Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                        If rsTaged.Read Then
                                            Continue Do
                                        Else
                                            rsTaged = SKDATA("Select * from NonTagedPC with (nolock) where TagID='" & Replace(Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                            If rsTaged.Read Then
                                                Continue Do
                                            Else
                                                rsTaged = SKDATA("Select * from NonTagStonePC with (nolock) where TagID='" & Replace(Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                                If rsTaged.Read Then

                                                    Continue Do

                                                Else
                                                    ' A manual tag is stored without a prefix. An
                                                    ' automatic tag with an empty prefix rolls back both
                                                    ' transactions and stops the save.
                                                    If ChkManualTag.Checked = True Then
                                                        TagBacthINo = ""
                                                    ElseIf Trim(TagBacthINo) = "" Then
                                                        MyTran.Rollback()
                                                        mTran.Rollback()
                                                        MsgBox("Alpha Numeric Tag Generate Failure, Kindly ReTry.")
                                                        mCon.Close()
                                                        SqlCon.Close()
                                                        Exit Sub
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End If

                                Else
                                    ' Numeric tags are checked as prefix plus number, the same
                                    ' form in which they are inserted.
                                    rsTaged = SKDATA("Select * from TagedPC with (nolock) where TagID='" & Replace(Trim(TagBacthINo) & Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)

                                    If rsTaged.Read Then
                                        Continue Do
                                    Else

                                        rsTaged = SKDATA("Select * from TagStonePC with (nolock) where TagID='" & Replace(Trim(TagBacthINo) & Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                        If rsTaged.Read Then
                                            Continue Do
                                        Else

                                            rsTaged = SKDATA("Select * from NonTagedPC with (nolock) where TagID='" & Replace(Trim(TagBacthINo) & Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                            If rsTaged.Read Then
                                                Continue Do
                                            Else

                                                rsTaged = SKDATA("Select * from NonTagStonePC with (nolock) where TagID='" & Replace(Trim(TagBacthINo) & Trim(NewTagno), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                                                If rsTaged.Read Then
                                                    Continue Do
                                                Else
                                                    ' Without a prefix, the number must also differ from
                                                    ' every sub-product code in MAINDB; if it matches
                                                    ' one, the next number is tried.
                                                    If Trim(TagBacthINo) = "" Then
                                                        rsTaged = SKDATA("Select * from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=" & Val(TxtTagNo.Text), TranCon)
                                                        If rsTaged.Read Then
                                                            Continue Do
                                                        End If
                                                    End If
                                                    ' The free number becomes the product's counter
                                                    ' inside MyTran, so the next save starts after it.
                                                    SqlCmd.CommandText = "update Product set Tagno=" & Val(TxtTagNo.Text) & " where procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                                                    SqlCmd.ExecuteNonQuery()

                                                End If

                                            End If
                                        End If
                                    End If
                                End If


                            End If
                            ' Tagged items reach this point only once their number is free in
                            ' every table checked.
                            Exit Do
                        Else
                            ' Reached by a non-tagged, non-alphanumeric item whose answer has a
                            ' Val of 0, such as a blank answer or text with no leading digits.
                            Exit Do
                        End If
                    Loop

                Else
                    ' An edit is a soft delete followed by a re-insert. Every matching live,
                    ' unissued row on the same lot and lot line in the four PC tables gets de 'Y',
                    ' edi 'R', the user, the date and the time, and the replacement rows are
                    ' inserted below with the same TagID. DeleteReason is empty here.
                    ' StrBranchDataTransfer11 is placed in front of the set list as it is.
                    SqlCmd1.CommandText = "update TagedPC set " & StrBranchDataTransfer11 & "Transfered='',Edi='R',DelReason='" & Replace(Trim(DeleteReason), "'", "''") & _
                        "',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & _
                        "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & _
                        "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & _
                        " and isnull(Lotintlineset,0)=" & Val(lblRno.Text)
                    SqlCmd1.ExecuteNonQuery()

                    SqlCmd1.CommandText = "update TagStonePC set " & StrBranchDataTransfer11 & "Transfered='',Edi='R',DelReason='" & Replace(Trim(DeleteReason), "'", "''") & _
                        "',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & _
                        "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & _
                        "' and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & _
                        " and isnull(Lotintlineset,0)=" & Val(lblRno.Text)
                    SqlCmd1.ExecuteNonQuery()

                    ' The non-tagged tables are also filtered on Rno = ERno.
                    SqlCmd1.CommandText = "update NonTagedPC set " & StrBranchDataTransfer11 & "Transfered='',De='Y',Edi='R',DelReason='" & Replace(Trim(DeleteReason), "'", "''") & _
                        "',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & _
                        "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & _
                        "' and isnull(idate,'')='' and isnull(de,'')<>'Y'  and isnull(LotNo,0)=" & Val(CboLot.Text) & _
                        " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno)
                    SqlCmd1.ExecuteNonQuery()

                    SqlCmd1.CommandText = "update NonTagStonePC set " & StrBranchDataTransfer11 & "Transfered='',De='Y',Edi='R',DelReason='" & Replace(Trim(DeleteReason), "'", "''") & _
                        "',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & _
                        "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & _
                        "' and isnull(idate,'')='' and isnull(de,'')<>'Y' and isnull(LotNo,0)=" & Val(CboLot.Text) & _
                        " and isnull(Lotintlineset,0)=" & Val(lblRno.Text) & " and Rno=" & Val(ERno)
                    SqlCmd1.ExecuteNonQuery()
                End If

                ' Entrypoint records which screen wrote the row.
                StrColumn = StrColumn & "Entrypoint,"
                StrInsert = StrInsert & "'" & "BARCODE GENERATION" & "',"

                ' A new tag is stocked now, at the chosen branch, with the BControl year and Sno.
                ' An edit keeps each stored stock value and falls back to these only where the old
                ' row had none.
                If EntMode = 1 Then
                    'Insert New Values

                    'Stock Column
                    StrColumn = StrColumn & "StockDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "StockTime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "StockBranch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "StockCompCode,"
                    StrInsert = StrInsert & "'" & Trim(CompanyCode) & "',"

                    StrColumn = StrColumn & "StockYearControl,"
                    StrInsert = StrInsert & "'" & Trim(strBarCodeauto) & "',"
                    StrColumn = StrColumn & "StockRefNo,"
                    StrInsert = StrInsert & Sno & ","
                Else
                    If Trim(StockDate) <> "" Then
                        StrColumn = StrColumn & "StockDate,"
                        StrInsert = StrInsert & "'" & Trim(StockDate) & "',"
                    Else
                        StrColumn = StrColumn & "StockDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    If Trim(StockTime) <> "" Then
                        StrColumn = StrColumn & "StockTime,"
                        StrInsert = StrInsert & "'" & Trim(StockTime) & "',"
                    Else
                        StrColumn = StrColumn & "StockTime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    End If
                    If Val(StockBranch) = 0 = False Then
                        StrColumn = StrColumn & "StockBranch,"
                        StrInsert = StrInsert & Val(StockBranch) & ","
                    Else
                        StrColumn = StrColumn & "StockBranch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    End If
                    If Trim(StockCompCode) <> "" Then
                        StrColumn = StrColumn & "StockCompCode,"
                        StrInsert = StrInsert & "'" & Trim(StockCompCode) & "',"
                    Else
                        StrColumn = StrColumn & "StockCompCode,"
                        StrInsert = StrInsert & "'" & Trim(CompanyCode) & "',"
                    End If
                    If Trim(StockYearControl) <> "" Then
                        StrColumn = StrColumn & "StockYearControl,"
                        StrInsert = StrInsert & "'" & Trim(StockYearControl) & "',"
                    Else
                        StrColumn = StrColumn & "StockYearControl,"
                        StrInsert = StrInsert & "'" & Trim(strBarCodeauto) & "',"
                    End If
                    If Val(StockRefNo) = 0 = False Then
                        StrColumn = StrColumn & "StockRefNo,"
                        StrInsert = StrInsert & Val(StockRefNo) & ","
                    Else
                        StrColumn = StrColumn & "StockRefNo,"
                        StrInsert = StrInsert & Sno & ","
                    End If

                    ' Transfer, branch receipt and issue transport details are copied only on
                    ' edit.
                    StrColumn = StrColumn & "TransBranch,"
                    StrInsert = StrInsert & Val(StrTranBranch) & ","
                    StrColumn = StrColumn & "TransCompCode,"
                    StrInsert = StrInsert & "'" & Trim(TranCompCode) & "',"
                    ' Date and time columns are left out of the insert when the old row had no
                    ' value for them.
                    If Trim(StrTranDate) <> "" Then
                        StrColumn = StrColumn & "TransDate,"
                        StrInsert = StrInsert & "'" & Trim(StrTranDate) & "',"
                    End If
                    If Trim(StrTranTime) <> "" Then
                        StrColumn = StrColumn & "TransTime,"
                        StrInsert = StrInsert & "'" & Trim(StrTranTime) & "',"
                    End If
                    StrColumn = StrColumn & "TransYearControl,"
                    StrInsert = StrInsert & "'" & Trim(StrTranYearControl) & "',"
                    StrColumn = StrColumn & "TransRecIssNo,"
                    StrInsert = StrInsert & Val(TranRecIss) & ","
                    StrColumn = StrColumn & "TransRefNo,"
                    StrInsert = StrInsert & Val(TranRefNo) & ","

                    StrColumn = StrColumn & "BRecdBranch,"
                    StrInsert = StrInsert & Val(StrBRecdBranch) & ","
                    StrColumn = StrColumn & "BRecdCompCode,"
                    StrInsert = StrInsert & "'" & Trim(StrBRecdCompCode) & "',"

                    If Trim(StrBRecdDate) <> "" Then
                        StrColumn = StrColumn & "BRecdDate,"
                        StrInsert = StrInsert & "'" & Trim(StrBRecdDate) & "',"
                    End If
                    If Trim(StrBRecdTime) <> "" Then
                        StrColumn = StrColumn & "BRecdTime,"
                        StrInsert = StrInsert & "'" & Trim(StrBRecdTime) & "',"
                    End If

                    StrColumn = StrColumn & "BRecdYearControl,"
                    StrInsert = StrInsert & "'" & Trim(StrBRecdYearControl) & "',"
                    StrColumn = StrColumn & "BRecdRecIssNo,"
                    StrInsert = StrInsert & Val(StrBRecdRecIssNo) & ","
                    StrColumn = StrColumn & "BRecdRefNo,"
                    StrInsert = StrInsert & Val(StrBRecdRefNo) & ","

                    StrColumn = StrColumn & "ILRNo,"
                    StrInsert = StrInsert & "'" & Trim(StrILRNo) & "',"
                    StrColumn = StrColumn & "ITransPort,"
                    StrInsert = StrInsert & Val(StrILRPort) & ","
                    If Trim(StrILRDate) <> "" Then
                        StrColumn = StrColumn & "ILRDate,"
                        StrInsert = StrInsert & "'" & Trim(StrILRDate) & "',"
                    End If
                    StrColumn = StrColumn & "INo_Bags,"
                    StrInsert = StrInsert & Val(StrINo_Bags) & ","
                    StrColumn = StrColumn & "IFormType,"
                    StrInsert = StrInsert & "'" & Trim(StrIFormType) & "',"
                    StrColumn = StrColumn & "IFormNo,"
                    StrInsert = StrInsert & "'" & Trim(StrIFormNo) & "',"
                    StrColumn = StrColumn & "ISendRefNo,"
                    StrInsert = StrInsert & Val(StrISendRefNo) & ","
                End If

                ' CompCode, RefNo and YearControl tie the row to the branch company and to this
                ' BControl number.
                StrColumn = StrColumn & "CompCode,"
                StrInsert = StrInsert & "'" & Trim(CompanyCode) & "',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & Sno & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & Trim(strBarCodeauto) & "',"
                StrColumn = StrColumn & "TagID,"
                ' StrAvail is a comma-separated list: two passes give "A,B".
                If Trim(StrAvail) <> "" Then
                    StrAvail = Trim(StrAvail) & ","
                End If

                ' The TagID written is the new alphanumeric or non-tagged ID as generated or
                ' entered, or prefix plus number for a new tagged numeric tag. On edit it is the
                ' existing TagID.
                If EntMode = 1 Then
                    If AlpNumericTag Then
                        StrInsert = StrInsert & "'" & Replace(UCase(Trim(NewTagno)), "'", "''") & "',"
                        StrAvail = StrAvail & UCase(Trim(NewTagno))
                    Else
                        If Taged = False Then
                            StrInsert = StrInsert & "'" & Replace(UCase(Trim(NewTagno)), "'", "''") & "',"
                            StrAvail = StrAvail & UCase(Trim(NewTagno))
                        Else
                            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TagBacthINo) & Trim(NewTagno)), "'", "''") & "',"
                            StrAvail = StrAvail & UCase(Trim(TagBacthINo) & Trim(NewTagno))
                        End If
                    End If
                Else

                    StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtTagNo.Text)), "'", "''") & "',"
                    StrAvail = StrAvail & UCase(Trim(TxtTagNo.Text))
                End If

                StrColumn = StrColumn & "DealerTagID,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDealerTagID.Text), "'", "''") & "',"

                StrColumn = StrColumn & "TagPre,"
                ' An alphanumeric ID already contains its prefix, so TagPre stays empty for it.
                If AlpNumericTag = True Then
                    StrInsert = StrInsert & "'" & "" & "',"
                Else
                    StrInsert = StrInsert & "'" & UCase(Trim(TagBacthINo)) & "',"
                End If
                ' The picture name is the tag ID, "_", the branch code and the bill date as
                ' ddMMyyyy. Tag 100251 at branch 3 gives "100251_3" followed by eight date digits,
                ' stored with ".Jpg".
                StrColumn = StrColumn & "PictPath,"
                If EntMode = 1 Then
                    If AlpNumericTag = True Then
                        TxtPictName.Text = UCase(Trim(NewTagno)) & "_" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & Format(DtpDate.Value, "ddMMyyyy")
                    Else
                        If Taged = False Then
                            TxtPictName.Text = UCase(Trim(NewTagno)) & "_" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & Format(DtpDate.Value, "ddMMyyyy")
                        Else
                            TxtPictName.Text = UCase(Trim(TagBacthINo) & Trim(NewTagno)) & "_" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & Format(DtpDate.Value, "ddMMyyyy")
                        End If
                    End If
                Else
                    TxtPictName.Text = UCase(Trim(TxtTagNo.Text)) & "_" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & Format(DtpDate.Value, "ddMMyyyy")
                End If

                StrInsert = StrInsert & "'" & Replace(Trim(TxtPictName.Text), "'", "''") & ".Jpg',"

                ' The picture is copied only when a folder is set and the image shown is not the
                ' default sksun.jpg.
                If Trim(TxtPictPath.Text) <> "" Then
                    If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\sksun.jpg")) Then
                        ' The folder is created when tmp.jpg is not found in it. Creating a folder
                        ' that already exists does nothing.
                        If Dir(TxtPictPath.Text & "\tmp.jpg") = "" Then
                            Directory.CreateDirectory(TxtPictPath.Text)
                        End If

                        Dim strPictDateCopy As String
                        strPictDateCopy = ""
                        ' A missing source image resets the control to the default picture, but
                        ' the name is still stored.
                        If Dir(PhotoPicture.ImageLocation) <> "" Then
                            If Dir(TxtPictPath.Text & "\" & Trim(TxtPictName.Text) & ".Jpg") <> "" Then
                                ' Replacing keeps the old file under a "copy" name with a time
                                ' stamp. The new image is then staged as tmp<Node_ID>.jpg before
                                ' the old file is deleted, so it survives even when ImageLocation
                                ' points at the file being replaced. Answering No copies nothing.
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    strPictDateCopy = TxtPictPath.Text & "\" & Trim(TxtPictName.Text) & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                                    FileCopy(TxtPictPath.Text & "\" & Trim(TxtPictName.Text) & ".jpg", strPictDateCopy)
                                    FileCopy(PhotoPicture.ImageLocation, TxtPictPath.Text & "\tmp" & Node_ID & ".jpg")
                                    Kill(TxtPictPath.Text & "\" & Trim(TxtPictName.Text) & ".jpg")
                                    FileCopy(TxtPictPath.Text & "\tmp" & Node_ID & ".jpg", TxtPictPath.Text & "\" & Trim(TxtPictName.Text) & ".jpg")
                                    Kill(TxtPictPath.Text & "\tmp" & Node_ID & ".jpg")
                                End If
                            Else
                                FileCopy(PhotoPicture.ImageLocation, TxtPictPath.Text & "\" & Trim(TxtPictName.Text) & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        End If
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If

                ' tagno is the last column and has no trailing comma, so any new column must be
                ' added before it.
                StrColumn = StrColumn & "tagno"
                If EntMode = 1 Then
                    StrInsert = StrInsert & Val(TxtTagNo.Text)
                Else
                    StrInsert = StrInsert & Val(TagRepair)
                End If

                ListCount = 0
                ' Tagged items go to TagedPC and all others to NonTagedPC.
                If Taged = True Then
                    SqlCmd1.CommandText = "insert into TagedPC(" & StrColumn & ")" & _
                        " values (" & StrInsert & ")"
                Else
                    SqlCmd1.CommandText = "insert into NonTagedPC(" & StrColumn & ")" & _
                        " values (" & StrInsert & ")"
                End If
                SqlCmd1.ExecuteNonQuery()

                ' BControl RefNo is set to Sno after each insert. Every pass uses the same Sno.
                SqlCmd1.CommandText = "update BControl set RefNo=" & Sno
                SqlCmd1.ExecuteNonQuery()

                'Insert Part
                For ListCount = 0 To LstAdd.Items.Count - 1
                    'Insert New Values
                    StrColumn = "Rdate,"
                    ' Each LstAdd line becomes a stone row tied to the tag by TagID, tagno, lot
                    ' and lot line. SubItems hold pieces (3), gross weight (4), rate (5), PCG (6),
                    ' amount (7), stone product (8), stone sub-product (9), diamond or stone mark
                    ' (10), stone tag type (11), size (12) and three weights (13 to 15).
                    StrInsert = "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Maker,"
                    StrInsert = StrInsert & Val(Mid(CboDesiner.Text, InStr(CboDesiner.Text, "`") + 1)) & ","

                    StrColumn = StrColumn & "GrsWeight,"
                    StrInsert = StrInsert & Format(Val(LstAdd.Items(ListCount).SubItems(4).Text), "0.000") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Val(LstAdd.Items(ListCount).SubItems(3).Text) & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(LstAdd.Items(ListCount).SubItems(5).Text), "0.00") & ","
                    StrColumn = StrColumn & "WholeSale3,"
                    StrInsert = StrInsert & Format(Val(TagNumber), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(LstAdd.Items(ListCount).SubItems(7).Text), "0.00") & ","
                    StrColumn = StrColumn & "PCG,"
                    StrInsert = StrInsert & "'" & Trim(LstAdd.Items(ListCount).SubItems(6).Text) & "',"
                    StrColumn = StrColumn & "Counter,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "StTagType,"
                    StrInsert = StrInsert & Val(LstAdd.Items(ListCount).SubItems(11).Text) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(lblUserCode.Text) & ","
                    StrColumn = StrColumn & "uptime,"

                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "DiaStone,"
                    StrInsert = StrInsert & "'" & Trim(LstAdd.Items(ListCount).SubItems(10).Text) & "',"
                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & Val(CboLot.Text) & ","
                    StrColumn = StrColumn & "LotIntLineSet,"
                    StrInsert = StrInsert & Val(lblRno.Text) & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    ' IntLineSet numbers the stone lines from 1 in list order.
                    StrInsert = StrInsert & Val(ListCount) + 1 & ","
                    StrColumn = StrColumn & "OrderRepairNo,"

                    StrInsert = StrInsert & "'" & UCase(Replace(Trim(TxtOrdRepNo.Text), "'", "''")) & "',"

                    StrColumn = StrColumn & "OrderNo,"

                    StrInsert = StrInsert & "'" & UCase(Replace(Trim(TxtOrdRepNo.Text), "'", "''")) & "',"

                    StrColumn = StrColumn & "StoneLine,"
                    StrInsert = StrInsert & Val(Trim(TxtOrdLine.Text)) & ","
                    StrColumn = StrColumn & "StoneProcode,"
                    StrInsert = StrInsert & Val(LstAdd.Items(ListCount).SubItems(8).Text) & ","
                    StrColumn = StrColumn & "StoneSubCode,"
                    StrInsert = StrInsert & Val(LstAdd.Items(ListCount).SubItems(9).Text) & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "StockBranchTo,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "Procode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & Val(SSEANCode) & ","
                    StrColumn = StrColumn & "StSizeCode,"
                    StrInsert = StrInsert & Val(LstAdd.Items(ListCount).SubItems(12).Text) & ","

                    StrColumn = StrColumn & "DiaStnWt,"
                    StrInsert = StrInsert & Format(Val(LstAdd.Items(ListCount).SubItems(13).Text), "0.000") & ","
                    StrColumn = StrColumn & "DiaStnWtCt,"
                    StrInsert = StrInsert & Format(Val(LstAdd.Items(ListCount).SubItems(14).Text), "0.000") & ","
                    StrColumn = StrColumn & "DiaStnWtGM,"
                    StrInsert = StrInsert & Format(Val(LstAdd.Items(ListCount).SubItems(15).Text), "0.000") & ","
                    If EntMode = 1 Then
                        'Stock Column
                        StrColumn = StrColumn & "StockDate,"
                        ' The stock columns follow the same add and edit rules as on the main row.
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "StockTime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "StockBranch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "StockCompCode,"
                        StrInsert = StrInsert & "'" & Trim(CompanyCode) & "',"

                        StrColumn = StrColumn & "StockYearControl,"
                        StrInsert = StrInsert & "'" & Trim(strBarCodeauto) & "',"
                        StrColumn = StrColumn & "StockRefNo,"
                        StrInsert = StrInsert & Sno & ","

                    Else
                        If Trim(StockDate) <> "" Then
                            StrColumn = StrColumn & "StockDate,"
                            StrInsert = StrInsert & "'" & Trim(StockDate) & "',"
                        Else
                            StrColumn = StrColumn & "StockDate,"
                            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        End If
                        If Trim(StockTime) <> "" Then
                            StrColumn = StrColumn & "StockTime,"
                            StrInsert = StrInsert & "'" & Trim(StockTime) & "',"
                        Else
                            StrColumn = StrColumn & "StockTime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        End If
                        If Val(StockBranch) = 0 = False Then
                            StrColumn = StrColumn & "StockBranch,"
                            StrInsert = StrInsert & Val(StockBranch) & ","
                        Else
                            StrColumn = StrColumn & "StockBranch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        End If
                        If Trim(StockCompCode) <> "" Then
                            StrColumn = StrColumn & "StockCompCode,"
                            StrInsert = StrInsert & "'" & Trim(StockCompCode) & "',"
                        Else
                            StrColumn = StrColumn & "StockCompCode,"
                            StrInsert = StrInsert & "'" & Trim(CompanyCode) & "',"
                        End If
                        If Trim(StockYearControl) <> "" Then
                            StrColumn = StrColumn & "StockYearControl,"
                            StrInsert = StrInsert & "'" & Trim(StockYearControl) & "',"
                        Else
                            StrColumn = StrColumn & "StockYearControl,"
                            StrInsert = StrInsert & "'" & Trim(strBarCodeauto) & "',"
                        End If
                        If Val(StockRefNo) = 0 = False Then
                            StrColumn = StrColumn & "StockRefNo,"
                            StrInsert = StrInsert & Val(StockRefNo) & ","
                        Else
                            StrColumn = StrColumn & "StockRefNo,"
                            StrInsert = StrInsert & Sno & ","
                        End If

                        StrColumn = StrColumn & "TransBranch,"
                        StrInsert = StrInsert & Val(StrTranBranch) & ","
                        StrColumn = StrColumn & "TransCompCode,"
                        StrInsert = StrInsert & "'" & Trim(TranCompCode) & "',"
                        If Trim(StrTranDate) <> "" Then
                            StrColumn = StrColumn & "TransDate,"
                            StrInsert = StrInsert & "'" & Trim(StrTranDate) & "',"
                        End If
                        If Trim(StrTranTime) <> "" Then
                            StrColumn = StrColumn & "TransTime,"
                            StrInsert = StrInsert & "'" & Trim(StrTranTime) & "',"
                        End If
                        StrColumn = StrColumn & "TransYearControl,"
                        StrInsert = StrInsert & "'" & Trim(StrTranYearControl) & "',"
                        StrColumn = StrColumn & "TransRecIssNo,"
                        StrInsert = StrInsert & Val(TranRecIss) & ","
                        StrColumn = StrColumn & "TransRefNo,"
                        StrInsert = StrInsert & Val(TranRefNo) & ","

                        StrColumn = StrColumn & "BRecdBranch,"
                        StrInsert = StrInsert & Val(StrBRecdBranch) & ","
                        StrColumn = StrColumn & "BRecdCompCode,"
                        StrInsert = StrInsert & "'" & Trim(StrBRecdCompCode) & "',"

                        If Trim(StrBRecdDate) <> "" Then
                            StrColumn = StrColumn & "BRecdDate,"
                            StrInsert = StrInsert & "'" & Trim(StrBRecdDate) & "',"
                        End If
                        If Trim(StrBRecdTime) <> "" Then
                            StrColumn = StrColumn & "BRecdTime,"
                            StrInsert = StrInsert & "'" & Trim(StrBRecdTime) & "',"
                        End If

                        StrColumn = StrColumn & "BRecdYearControl,"
                        StrInsert = StrInsert & "'" & Trim(StrBRecdYearControl) & "',"
                        StrColumn = StrColumn & "BRecdRecIssNo,"
                        StrInsert = StrInsert & Val(StrBRecdRecIssNo) & ","
                        StrColumn = StrColumn & "BRecdRefNo,"
                        StrInsert = StrInsert & Val(StrBRecdRefNo) & ","

                        StrColumn = StrColumn & "ILRNo,"
                        StrInsert = StrInsert & "'" & Trim(StrILRNo) & "',"
                        StrColumn = StrColumn & "ITransPort,"
                        StrInsert = StrInsert & Val(StrILRPort) & ","
                        If Trim(StrILRDate) <> "" Then
                            StrColumn = StrColumn & "ILRDate,"
                            StrInsert = StrInsert & "'" & Trim(StrILRDate) & "',"
                        End If
                        StrColumn = StrColumn & "INo_Bags,"
                        StrInsert = StrInsert & Val(StrINo_Bags) & ","
                        StrColumn = StrColumn & "IFormType,"
                        StrInsert = StrInsert & "'" & Trim(StrIFormType) & "',"
                        StrColumn = StrColumn & "IFormNo,"
                        StrInsert = StrInsert & "'" & Trim(StrIFormNo) & "',"
                        StrColumn = StrColumn & "ISendRefNo,"
                        StrInsert = StrInsert & Val(StrISendRefNo) & ","
                    End If
                    'End Stock

                    StrColumn = StrColumn & "CompCode,"
                    StrInsert = StrInsert & "'" & Trim(CompanyCode) & "',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & Sno & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & Trim(strBarCodeauto) & "',"

                    StrColumn = StrColumn & "OpenCloseSet,"
                    StrInsert = StrInsert & "'" & UCase(Mid(Trim(CboSettings.Text), 1, 1)) & "',"


                    StrColumn = StrColumn & "Certificate,"
                    StrInsert = StrInsert & "'" & UCase(Mid(Trim(CboCertificate.Text), 1, 1)) & "',"

                    ' In add mode the stone TagID is built from the same NewTagno as the main row.
                    ' In edit mode it is the existing TagID.
                    StrColumn = StrColumn & "TagID,"
                    If EntMode = 1 Then
                        If AlpNumericTag = True Then
                            StrInsert = StrInsert & "'" & Replace(UCase(Trim(NewTagno)), "'", "''") & "',"
                        Else
                            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TagBacthINo) & Trim(NewTagno)), "'", "''") & "',"
                        End If

                    Else
                        StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtTagNo.Text)), "'", "''") & "',"
                    End If


                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtDealerTagID.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "TagPre,"
                    If AlpNumericTag = True Then
                        StrInsert = StrInsert & "'" & "" & "',"
                    Else
                        StrInsert = StrInsert & "'" & UCase(Trim(TagBacthINo)) & "',"
                    End If
                    StrColumn = StrColumn & "PictPath,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtPictName.Text), "'", "''") & ".Jpg',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "4,"
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'" & Flag & "',"

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & "'" & "R" & "',"

                    ' As on the main row, tagno closes both lists, with TagRepair used on edit.
                    StrColumn = StrColumn & "tagno"
                    If EntMode = 1 Then
                        StrInsert = StrInsert & Val(TxtTagNo.Text)
                    Else
                        StrInsert = StrInsert & Val(TagRepair)
                    End If

                    ' Stone rows go to TagStonePC or NonTagStonePC, chosen by Taged just as for
                    ' the main row.
                    If Taged = True Then
                        SqlCmd1.CommandText = "insert into TagStonePC(" & StrColumn & ")" & _
                            " values (" & StrInsert & ")"
                    Else
                        SqlCmd1.CommandText = "insert into NonTagStonePC(" & StrColumn & ")" & _
                            " values (" & StrInsert & ")"
                    End If

                    SqlCmd1.ExecuteNonQuery()
                Next

            Next

            SqlCmd1.CommandText = "UpDate Taged Set WholeSale3=TagID='"
' ErrLine is reached both by falling through after the last pass and by an error jump. An empty
' Err.Description means no error occurred.
ErrLine:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' Both transactions are rolled back only when both were begun. The connections are
                ' closed in either case.
                If TransStarted = 1 Then
                    mTran.Rollback()
                    MyTran.Rollback()
                End If
                If mCon IsNot Nothing Then mCon.Close()
                If SqlCon IsNot Nothing Then SqlCon.Close()
            Else
                ' MyTran, which holds the Product counters, commits first, then mTran, which holds
                ' the tag rows. Error handling is switched off only after both commits.
                MyTran.Commit()
                mTran.Commit()
                On Error GoTo 0
                mCon.Close()
                SqlCon.Close()
                MsgBox("Saved TagNo  " & StrAvail, MsgBoxStyle.Information, "S.Solsatro")

                Dim rsOpenDate As SqlDataReader
                ' After an edit the bill date is reset to the latest DateSession date, and a
                ' missing date closes the form. A new save keeps the chosen date.
                If EntMode = 1 Then
                Else
                    rsOpenDate = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                    If rsOpenDate.Read Then
                        If Trim(rsOpenDate.Item("Dates") & "") <> "" Then
                            DtpDate.Value = CDate(Format(rsOpenDate.Item("Dates"), "dd/MMM/yyyy"))
                            DateValid = True
                        Else
                            MsgBox("Date Session Failed")
                            DateValid = False
                            Me.Close()
                        End If
                    Else
                        MsgBox("Date Session Failed")
                        Me.Close()
                    End If
                    rsOpenDate.Close()
                End If

                ' The Add button's handler runs next, then the first lot is selected.
                CmdAdd_Click(CmdAdd, SKClick)

                If CboLot.Items.Count > 0 Then
                    CboLot.Text = CboLot.Items(0)
                End If

                CboBranch.Focus()
                ' The lot box's key handler is replayed with E1 so the lot view is loaded again.
                CboLot_KeyDown(CboLot, E1)

            End If
        End If

    End Sub

End Class
