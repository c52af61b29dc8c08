' Lists the tagged items of one branch and one rack (counter) in a grid, lets the user tick rows,
' totals the ticked rows and prints them as boxed labels with tag ID, sub-product name and photo.
' Form load reads parameters to decide which database prefix (StrEstimate) the Taged query uses,
' and fills the branch and rack combos. CmdView then runs the query and binds the result to
' MsfTaged with every row ticked. ViewState gates Calc and Details so that totals and photos are
' only worked out once a view has been bound. CmdPrint resets StartRow, and the PrintPage handler
' uses it to resume across pages, placing up to 24 labels per page.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Public Class FrmBarcodeRackPrint
    ''' <summary>
    ''' First grid row the next printed page scans from. CmdPrint sets it to 1 and PrintPage moves
    ''' it past the last label placed, so it must keep its value between PrintPage calls.
    ''' </summary>
    Dim StartRow As Integer
    ''' <summary>
    ''' Database and schema prefix put in front of Taged in CmdView's query. It is built once at
    ''' load and ends in ".Dbo." whenever a prefix is set.
    ''' </summary>
    Dim StrEstimate As String = ""
    Dim Productfilter As String = "", ProductfilterD As String = ""
    Dim r As Integer = 0
    Dim IGIChargesSubCode As Integer
    Dim Taged As Boolean
    Dim AlpNumericTag As Boolean
    Dim SubProductWiseWastage As Boolean = False
    Dim DataFind As Boolean
    ''' <summary>
    ''' True only after CmdView has bound data. While it is False, Calc, Details and the grid click
    ''' handlers do nothing, so they never read the empty column layout or half-bound rows.
    ''' </summary>
    Dim ViewState As Boolean
    Dim hCap As Integer
    Dim StrPass As Boolean
    Dim DateValid As Boolean
    Dim b As String
    Dim Flag As String
    Dim StrBranchDataTransfer11 As String
    Public AddCnt As Double = 0, EditCnt As Double = 0, DeleteCnt As Double = 0, ViewCnt As Double = 0
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim CompanyCode As String
    Dim PurCostPRG As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean
    Dim EPcS As Double
    Dim ETotDiaPcs As Double
    Dim ETotStPcs As Double
    Dim EGrsWt As Double
    Dim ENetWt As Double
    Dim ERateId As Double
    Dim ETotStWtCt As Double
    Dim ETotDiaWtCt As Double
    Dim ETotStWtGm As Double
    Dim ETotDiaWtGm As Double
    Dim ETotStWtTot As Double
    Dim ETotDiaWtTot As Double
    Dim ETotStWt As Double
    Dim ETotStAmt As Double
    Dim ETotDiaWt As Double
    Dim ETotDiaAmt As Double
    Dim ERno As Long

#Region " FORM ACTIVATED "
    Private Sub FrmBarcodeRackPrint_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Normal
    End Sub
#End Region


#Region " FORM LOAD "
    Private Sub FrmBarcodeRackPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim CN1 As SqlClient.SqlConnection
        Dim RS1 As SqlDataAdapter
        Dim DS1 As DataSet
        Dim Strsql As String
        Dim r As Integer
        ' For a fixed list of company codes, clauses are built that exclude products listed as
        ' active in LinkProduct outside project code 4. Productfilter is for unqualified columns
        ' and ProductfilterD is for the D alias.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" _
        Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" _
        Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" _
        Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        ' Folder holding tag photos; Details joins it with each row's PictPath.
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        CboPCounter = FillComboBoxNormal(CboPCounter, "select counter Name from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "")
        ' There are three outcomes. Estimate server and code both set gives a remote prefix, with
        ' branches limited to that company. Server set but code blank leaves StrEstimate empty, so
        ' Taged is read unqualified through TranStr. No server gives TRANDB & ".Dbo.".
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and CompCode='" & Replace(Trim(StrEstimate), "'", "''") & "' order by Branch", MainCon, "")
                ' The prefix ends with the last four characters of TRANDB (Mid from position
                ' Len-3). For TRANDB "ABCD1234" and code "XY" the result is
                ' "[server].XY1234.Dbo.".
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            Else
                ' When DEFAULTBRANCHCODE is non-zero, the union gives that branch Rno 1 and all
                ' others Rno 2, so ordering by rno lists the default branch first and the
                ' first-item selection below picks it. When it is zero, branches sort by name.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            End If
        Else
            StrEstimate = TRANDB & ".Dbo."
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
        ' Guarded so an empty branch list leaves the text blank instead of failing on Items(0).
        If CboBranch.Items.Count >= 1 Then
            CboBranch.Text = CboBranch.Items(0)
        End If
        CN1 = New SqlClient.SqlConnection
        CN1.ConnectionString = TranStr
        CN1.Open()
        Strsql = ""
        ' "where 1=2" returns no rows, only the column set, so the grid gets its columns and
        ' widths before any View.
        Strsql = "Select '' Sele,Null Sno,TagID,Convert(Varchar,Rdate,103) PlusDate,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,Pieces,GrsWeight,LessWeight,NetWeight,RateID,SubCode,LotNo,Rno,LotIntLineSet,RDate,Branch from Taged D where 1=2 "
        ' Kept False so binding the empty table does not run Details or Calc.
        ViewState = False
        RS1 = New SqlDataAdapter(Strsql, CN1)
        DS1 = New DataSet
        RS1.Fill(DS1, "SKTagedRackPrint" + Node_ID)
        CN1.Close()
        With MsfTaged
            .DataSource = Nothing
            .DataSource = DS1.Tables("SKTagedRackPrint" + Node_ID)
            ' Columns 0 to 9 are Sele through RateID in query order. The remaining columns are
            ' hidden but can still be read by name.
            .Cols(0).Width = 35
            .Cols(1).Width = 53
            .Cols(2).Width = 150
            .Cols(3).Width = 70
            .Cols(4).Width = 290
            .Cols(5).Width = 65
            .Cols(6).Width = 75
            .Cols(7).Width = 75
            .Cols(8).Width = 75
            .Cols(9).Width = 75
            For r = 10 To .Cols.Count - 1
                .Cols(r).Visible = False
            Next
            .Refresh()
            ' Grid rows are read from index 1 throughout, so Sno numbers start at 1. For the empty
            ' result this loop does not run.
            For r = 1 To .Rows.Count - 1
                .Item(r, "Sno") = r
            Next
        End With
        CboBranch.Focus()
    End Sub
#End Region

#Region " BACK COLOR "
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' A focused input is shown in aqua; Leave sets it back to white (pattern 0).
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter (key code 13) moves to the rack combo. F1 reloads all active branches, and since
        ' every row then has Rno 1, the default-first ordering is lost.
        If e.KeyCode = 13 Then
            CboPCounter.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")
        End If
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim CN1 As SqlClient.SqlConnection
        Dim RS1 As SqlDataAdapter
        Dim DS1 As DataSet
        Dim StrMsg As String
        Dim PCode As Integer
        Dim RDR As SqlDataReader
        Dim Strsql As String
        Dim r As Integer
        ' The branch code is the number after the first backtick in the combo text: "Main`3" gives
        ' InStr 5, Mid from 6, Val 3. Without a backtick InStr is 0, so Val reads the whole text
        ' and a plain name gives 0, which is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Branch") : CboBranch.Focus() : Exit Sub
        End If
        If Trim(CboPCounter.Text) = "" Then
            MsgBox("Invalid Rack") : CboPCounter.Focus() : Exit Sub
        End If
        PCode = 0
        ' The rack name is turned into its counterCode. Unknown names, or codes of 0 or less, stop
        ' the view.
        RDR = SKDATA("Select * from PCounter where Counter='" + Replace(Trim(CboPCounter.Text), "'", "''") + "'", MainCon)
        If RDR.Read = True Then
            PCode = Val((RDR.Item("counterCode") & ""))
        End If
        RDR.Close()
        If Val(PCode) <= 0 Then
            MsgBox("Invalid Rack")
            CboPCounter.Focus()
            Exit Sub
        End If
        CN1 = New SqlClient.SqlConnection
        CN1.ConnectionString = TranStr
        CN1.Open()
        Strsql = ""

        ' Rows come from Taged under the StrEstimate prefix, skipping rows with de = 'Y' and any
        ' row with an IDate. Rack is looked up by name for display, and PictPath feeds Details.
        Strsql = "Select '' Sele,Null Sno,TagID,Convert(Varchar,Rdate,103) PlusDate,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProductName,Pieces,GrsWeight,LessWeight,NetWeight,RateID,(Select Top 1 counter from " & MAINDB & ".Dbo.PCounter where CounterCode=D.Counter) Rack,SubCode,LotNo,Rno,LotIntLineSet,RDate,Branch,PictPath from " & StrEstimate & "Taged D where isnull(de,'')<>'Y' and isnull(IDate,'')='' "

        ' Always true after the branch check above, so the branch filter is always applied. The
        ' counter filter below is likewise always added, since PCode > 0 is already ensured.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            Strsql = Strsql & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        If Val(PCode) > 0 Then
            Strsql = Strsql & " and isnull(D.Counter,0)=" & Val(PCode)
        End If
        ' Held False during binding so row-change events raised by the new data source skip
        ' Details.
        ViewState = False
        RS1 = New SqlDataAdapter(Strsql, CN1)
        DS1 = New DataSet
        RS1.Fill(DS1, "SKTagedRackPrint" + Node_ID)
        CN1.Close()
        With MsfTaged
            .DataSource = Nothing
            .DataSource = DS1.Tables("SKTagedRackPrint" + Node_ID)
            ' Sele is hidden here, so ticks are changed only through the keyboard handler. Column
            ' 10 is now Rack, and columns 11 onward, including PictPath, are hidden.
            .Cols(0).Visible = False
            .Cols(1).Width = 53
            .Cols(2).Width = 150
            .Cols(3).Width = 70
            .Cols(4).Width = 290
            .Cols(5).Width = 65
            .Cols(6).Width = 75
            .Cols(7).Width = 75
            .Cols(8).Width = 75
            .Cols(9).Width = 75
            .Cols(10).Width = 275
            For r = 11 To .Cols.Count - 1
                .Cols(r).Visible = False
            Next
            .Refresh()
            ' Every fetched row starts ticked, so a print straight after View covers the whole
            ' rack.
            For r = 1 To .Rows.Count - 1
                .Item(r, "Sno") = r
                .Item(r, "Sele") = "Y"
            Next
            ' Returns at once because ViewState is still False; the totals come from the call
            ' after ViewState is set.
            Call Calc()
            .Focus()
        End With

        ' Setting ViewState before this Calc is what turns on the totals and the photo display.
        ViewState = True
        Call Calc()
        MsfTaged.Focus()
    End Sub
#End Region

#Region "  GRID TOTAL"
    ''' <summary>
    ''' Rebuilds the total text boxes from scratch on each call, counting only rows whose Sele is
    ''' "Y". Every handler that changes Sele calls it afterwards.
    ''' </summary>
    Sub Calc()
        Dim r As Integer
        If ViewState = False Then Exit Sub
        With MsfTaged
            TxtCount.Text = ""
            TxtPcs.Text = ""
            TxtGrsWt.Text = ""
            TxtLessWt.Text = ""
            TxtNetWt.Text = ""
            TxtRateId.Text = ""
            ' Running sums are kept in the text boxes themselves and re-read with Val on each row.
            ' Formatting waits until after the loop, so no rounding builds up.
            For r = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(r, "Sele") & "")) = "Y" Then
                    TxtCount.Text = Val(TxtCount.Text) + 1
                    TxtPcs.Text = Val(TxtPcs.Text) + Val(.Item(r, "Pieces") & "")
                    TxtGrsWt.Text = Val(TxtGrsWt.Text) + Val(.Item(r, "GrsWeight") & "")
                    TxtLessWt.Text = Val(TxtLessWt.Text) + Val(.Item(r, "LessWeight") & "")
                    TxtNetWt.Text = Val(TxtNetWt.Text) + Val(.Item(r, "NetWeight") & "")
                    ' The rate total is Pieces times RateID per row: rows (2 pcs, 150) and (1 pc,
                    ' 100) give 300 + 100 = 400, shown as "400.00".
                    TxtRateId.Text = Val(TxtRateId.Text) + Val(Val(.Item(r, "Pieces") & "") * Val(.Item(r, "RateID") & ""))
                End If
            Next
            ' A zero total is shown blank. Weights get three decimals, the rate total two, and
            ' counts none.
            TxtCount.Text = IIf(Val(TxtCount.Text) = 0, "", Format(Val(TxtCount.Text), "0"))
            TxtPcs.Text = IIf(Val(TxtPcs.Text) = 0, "", Format(Val(TxtPcs.Text), "0"))
            TxtGrsWt.Text = IIf(Val(TxtGrsWt.Text) = 0, "", Format(Val(TxtGrsWt.Text), "0.000"))
            TxtLessWt.Text = IIf(Val(TxtLessWt.Text) = 0, "", Format(Val(TxtLessWt.Text), "0.000"))
            TxtNetWt.Text = IIf(Val(TxtNetWt.Text) = 0, "", Format(Val(TxtNetWt.Text), "0.000"))
            TxtRateId.Text = IIf(Val(TxtRateId.Text) = 0, "", Format(Val(TxtRateId.Text), "0.00"))
        End With
    End Sub
#End Region

#Region " BACK COLOR DEACTIVE "
    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region

#Region " MSF KEY DOWN "
    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        Dim r As Integer
        With MsfTaged
            ' Space toggles the current row's tick. Ctrl+A ticks all rows and Ctrl+R clears all,
            ' each followed by a recount and a message.
            If e.KeyCode = Keys.Space Then
                If UCase(Trim(.Item(.Row, "Sele") & "")) = "Y" Then
                    .Item(.Row, "Sele") = ""
                Else
                    .Item(.Row, "Sele") = "Y"
                End If
                Call Calc()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For r = 1 To .Rows.Count - 1
                    .Item(r, "Sele") = "Y"
                Next
                Call Calc()
                MsgBox("Select Over")
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For r = 1 To .Rows.Count - 1
                    .Item(r, "Sele") = ""
                Next
                Call Calc()
                MsgBox("Release Over")
            End If

        End With
    End Sub
#End Region

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit only minimizes the form, shows the main form's picture and calls MainForm.ViewSet.
        ' The loaded grid stays for the next activation, where Activated sets the window back to
        ' Normal.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
        ' F4 is sent so the rack list drops down as soon as it gets focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        ' Enter with a blank rack shows a message and stays put; otherwise focus moves to View. F1
        ' reloads the active counters.
        If e.KeyCode = 13 Then
            If Trim(CboPCounter.Text) = "" Then
                MsgBox("Fill Product Counter") : Exit Sub
            Else
                CmdView.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboPCounter = FillComboBoxNormal(CboPCounter, "select counter Name from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "")
        End If
    End Sub

    Private Sub MsfTaged_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.Click
        ' Both click and row change show the current row's photo once a view is bound.
        If ViewState = False Then Exit Sub
        Call Details()
    End Sub

    Private Sub MsfTaged_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.RowColChange
        If ViewState = False Then Exit Sub
        Call Details()
    End Sub

    ''' <summary>
    ''' Starts from the placeholder sksun.jpg and swaps in the row's photo only if PictPath is
    ''' non-blank and Dir finds the file under TxtPictPath. PrintPage relies on ImageLocation still
    ''' matching the placeholder path to skip drawing a photo.
    ''' </summary>
    Private Sub Details()
        Dim MyJpgFileName As String
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        PhotoPicture.Refresh()
        If ViewState = False Then Exit Sub
        ' Errors from here on are skipped, so a missing or unreadable file does not stop the view
        ' or a print run.
        On Error Resume Next
        Dim PP As String
        With MsfTaged
            PhotoPicture.Visible = True
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            PP = Trim(.Item(.Row, "PictPath") & "")
            If Trim(PP) <> "" Then
                If Dir(Trim(TxtPictPath.Text) + "\" + Trim(PP), FileAttribute.Normal) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) + "/" + Trim(PP))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
        End With
        PhotoPicture.Refresh()
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Dim Cpy As Integer
        ' Cancelling the printer dialog prints nothing.
        If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        ' Non-numeric, zero or negative input becomes one copy. Copies are set in the printer
        ' settings rather than drawn as repeated pages.
        Cpy = Val(InputBox("Enter the No of Copys"))
        If Val(Cpy) <= 0 Then Cpy = 1
        ' Resetting StartRow makes every print job begin at the first grid row, even after an
        ' earlier job moved it.
        StartRow = 1
        SKPrint.PrinterSettings.Copies = Cpy
        SKPrint.DefaultPageSettings.Landscape = False
        SKPrint.Print()
    End Sub

    ''' <summary>
    ''' Draws one page per call: an outer frame, then a 4 by 6 grid of label boxes for ticked rows
    ''' from StartRow on. When the 24th box is placed, it records the next row in StartRow and asks
    ''' for another page.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage

        Dim FrMat As New StringFormat
        FrMat.Alignment = StringAlignment.Near
        Dim DesignPen As Pen
        Dim FrMat1 As New StringFormat
        FrMat1.Alignment = StringAlignment.Far
        Dim FrMatC As StringFormat = New StringFormat
        FrMatC.Alignment = StringAlignment.Center
        'M Declaration
        Dim BodyLineFont As Font
        Dim BodyFont As Font
        Dim DetailFont As Font
        Dim SmallFont As Font
        Dim TitleFont As Font
        Dim SummaryFont As Font
        Dim LargeFont As Font
        Dim Tagfont As Font
        Dim VerySmall As Font
        Dim Rate_Font, SmallBody As Font
        Dim j As Integer
        Dim MyRectF As RectangleF
        Dim MyRectS As RectangleF
        MyRectF = New RectangleF(80, 0, 150, 15)
        Dim Cia As String = ""
        Dim Header(5) As String
        Dim Hd1 As Integer = 0, Hd2 As Integer = 0, Hd3 As Integer = 0, Hd4 As Integer = 0
        Dim i As Integer = 0
        Rate_Font = New Font("Lucida Console", 10, FontStyle.Regular)
        DesignPen = New Pen(Color.Black, 1)
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        Rate_Font.Dispose()
        Rate_Font = New Font("Arial", 10, FontStyle.Bold)
        Dim Y As Integer = 0, k As Integer = 0, l As Integer = 0
        Dim T1 As Integer = 0, IdxOne As Integer = 0
        BodyLineFont = New Font("Arial", 8, FontStyle.Regular)
        SmallFont = New Font("Arial", 6, FontStyle.Bold)
        BodyFont = New Font("Arial", 10, FontStyle.Regular)
        DetailFont = New Font("Arial", 12, FontStyle.Bold)
        TitleFont = New Font("Arial", 10, FontStyle.Bold)
        SummaryFont = New Font("Arial", 10, FontStyle.Bold)
        LargeFont = New Font("Arial", 14, FontStyle.Bold)
        VerySmall = New Font("Arial", 8, FontStyle.Bold)
        Tagfont = New Font("Times New Roman", 22, FontStyle.Bold)
        SmallBody = New Font("Lucida Console", 8, FontStyle.Regular)
        Rate_Font.Dispose()
        Rate_Font = New Font("Arial", 10, FontStyle.Regular)
        Dim T As Integer = -100
        Dim J1 As Integer = 75
        Dim Try1 As Integer = 0
        Dim t2, x1, y1, i2, j2, k2 As Integer
        Dim Hd As Integer = 0
        Dim P As Integer = 0
        Dim Y2 As Integer = 9
        Dim X2 As Integer = 9
        Dim X3 As Integer = 1060
        Dim X4 As Integer = 785
        Dim d1 As Integer = 10
        ' J1 is the left offset for the whole layout: 55 by default and 0 for the listed company
        ' codes.
        J1 = 55
        T = 10

        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" _
        Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" _
        Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" _
        Or UCase(Trim(compcode)) = "NNNNN" Then
            J1 = 0
        End If
        ' The outer frame runs from (J1+9, 9) to (785, 1060); with J1 = 55 its left edge is at x
        ' 64. Y2 and X2 are both 9, so using either gives the same coordinates.
        e.Graphics.DrawLine(DesignPen, J1 + Y2, X2, J1 + X2, X3)
        e.Graphics.DrawLine(DesignPen, X4, X2, X4, X3)
        e.Graphics.DrawLine(DesignPen, J1 + X2, X3, X4, X3)
        e.Graphics.DrawLine(DesignPen, J1 + Y2, X2, X4, X2)
        Dim ColOne As Integer = 0
        Dim RowOne As Integer = 0
        Dim i1 As Integer = 0
        Dim TagId As String = ""
        With MsfTaged
            ' Unticked rows are skipped and take no box.
            For RowV As Integer = StartRow To .Rows.Count - 1
                If UCase(Trim(.Item(RowV, "Sele") & "")) = "Y" Then
                    ' Moving the grid row and calling Details loads this row's photo into
                    ' PhotoPicture, and the photo is then drawn from there.
                    .Row = RowV
                    Call Details()
                    ' Each box starts at x = J1+14+179*i1 and y = 14+174*RowOne and is 174 wide
                    ' and 160 tall. For J1 = 55, i1 = 2 and RowOne = 1, the box starts at (427,
                    ' 188) and its bottom edge is at 348.
                    e.Graphics.DrawLine(DesignPen, J1 + Y2 + 5 + (185 - 6) * i1, X2 + 5 + ((180 - 6) * RowOne), J1 + X2 + 5 + ((185 - 6) * i1), ((180 - 6) + ((180 - 6) * RowOne)))
                    e.Graphics.DrawLine(DesignPen, J1 + X2 + 5 + ((185 - 6) * i1), X2 + 5 + (((180 - 6) * RowOne) + 160), J1 + Y2 + 5 + (180 - 6) + ((185 - 6) * i1), X2 + 5 + ((180 - 6) * RowOne) + 160)
                    e.Graphics.DrawLine(DesignPen, J1 + Y2 + 5 + ((185 - 6) * i1) + 180 - 6, X2 + 5 + ((180 - 6) * RowOne), J1 + X2 + 5 + ((185 - 6) * i1) + 180 - 6, ((180 - 6) + ((180 - 6) * RowOne)))
                    e.Graphics.DrawLine(DesignPen, J1 + X2 + 5 + ((185 - 6) * i1), X2 + 5 + ((180 - 6) * RowOne), J1 + Y2 + 5 + (180 - 6) + ((185 - 6) * i1), X2 + 5 + ((180 - 6) * RowOne))
                    i = 0
                    ' The tag ID goes in the top 20 units of the box, centred in 14 point bold.
                    ' The sub-product name follows 20 units lower in 8 point.
                    MyRectF = New RectangleF(J1 + Y2 + 5 + ((185 - 6) * i1), X2 + 5 + ((180 - 6) * RowOne) + (i * 20), 175, 20)
                    TagId = Trim(.Item(RowV, "TagID") & "")
                    e.Graphics.DrawString(TagId, LargeFont, Brushes.Black, MyRectF, FrMatC)
                    i = i + 1
                    MyRectF = New RectangleF(J1 + Y2 + 5 + ((185 - 6) * i1), X2 + 5 + ((180 - 6) * RowOne) + (i * 20), 175, 25)
                    TagId = Trim(.Item(RowV, "SubProductName") & "")
                    e.Graphics.DrawString(TagId, BodyLineFont, Brushes.Black, MyRectF, FrMatC)
                    i = i + 1
                    ' The photo is drawn 50 units below the box top (i = 2 gives 40, plus 10) at
                    ' 170 by 107. This happens only when Details loaded a real file rather than
                    ' the placeholder.
                    If UCase(Trim(PhotoPicture.ImageLocation)) = UCase(Trim(SKCurDir & "\sksun.jpg")) Then
                    Else
                        e.Graphics.DrawImage(PhotoPicture.Image, J1 + Y2 + 5 + ((185 - 6) * i1) + 2, X2 + 5 + ((180 - 6) * RowOne) + (i * 20) + 10, 170, 107)
                    End If

                    ' i1 walks columns 0 to 3, then RowOne walks rows 0 to 5. With J1 = 55 the
                    ' last column ends at x 780 and the last row at y 1044, both inside the frame.
                    If i1 < 3 Then
                        i1 = i1 + 1
                    Else
                        If RowOne < 5 Then
                            RowOne = RowOne + 1
                        Else
                            RowOne = 0
                            ' After the 24th box, the next page resumes at the following grid row.
                            ' Another page is requested when any grid rows remain after it.
                            StartRow = RowV + 1
                            If StartRow <= .Rows.Count - 1 Then
                                e.HasMorePages = True
                            Else
                                e.HasMorePages = False
                            End If
                            ' The pen and fonts are handed to DisposeAll on this early exit as
                            ' well as at the end of the page.
                            DisposeAll(DesignPen, BodyLineFont, BodyFont, DetailFont, SmallFont, TitleFont, SummaryFont, LargeFont, Tagfont, VerySmall, Rate_Font, SmallBody)
                            Exit Sub
                        End If
                        i1 = 0
                    End If
                End If

            Next
            ' Reaching the end of the rows means no more pages are requested.
            e.HasMorePages = False
        End With
        e.PageSettings.Landscape = False
        SKPrint.DefaultPageSettings.Landscape = False
        e.HasMorePages = False
        DisposeAll(DesignPen, BodyLineFont, BodyFont, DetailFont, SmallFont, TitleFont, SummaryFont, LargeFont, Tagfont, VerySmall, Rate_Font, SmallBody)
    End Sub


End Class
