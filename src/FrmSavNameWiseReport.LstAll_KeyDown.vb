' Handles keyboard commands on the LstAll report list. Escape closes the report frame. S queues an
' SMS for every listed row with a plausible mobile number by inserting rows into SMSTable. F4
' exports the list to Excel with or without colours, B shows a text box, and Ctrl+P prints. The
' text print path writes fixed-width lines to SKSavName.txt and can add each customer's address
' from the database. It keeps page and running totals in form-level fields, breaks pages after 60
' lines, then sends the file to the printer through a batch file. Each branch ends with Exit Sub,
' so one key press runs one command.
Imports System.Data.SqlClient
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

#Region "KeyDown"
    ''' <summary>
    ''' The key checks run in order and each one ends the handler, so only the first matching key is
    ''' acted on. S and B are tested without looking at modifiers, so Ctrl+S or Shift+B also trigger
    ''' them.
    ''' </summary>
    Private Sub LstAll_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAll.KeyDown
        Dim i As Integer = 0
        Dim tArray(20), TMessage, TmsgBody As String
        Dim Tstr As String

        ' Escape hides the report frame and cusflx and puts focus back on the scheme combo box so
        ' that another scheme can be chosen.
        If e.KeyCode = Keys.Escape Then
            FrameReport.Visible = False
            cusflx.Visible = False
            CboScheme.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.S Then
            ' DefaultButton2 makes No the default, so pressing Enter on this prompt cancels the
            ' send.
            If MsgBox("Confirm Send Pending Installment SMS", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Ravi") = MsgBoxResult.Yes Then
MSG:
                ' The MSG label lets the prompt repeat. If the user answers No to the preview,
                ' control jumps back here and asks for the message again until Yes is chosen. An
                ' empty or cancelled input still goes on to the preview.
                TMessage = InputBox("Enter The Message Only Type Your Message", "")
                ' The preview shows fixed placeholder words for the name and the company, not real
                ' row data. Only TMessage comes from the user.
                If MsgBox("Are You Confirm Message " & vbCrLf & vbCrLf & "Mr/Ms. " & "CustomerName" & " " & TMessage & " 115/2014-1. By " & "CompanyName", MsgBoxStyle.YesNo, "T.Ravi") = MsgBoxResult.No Then GoTo MSG
                With LstAll
                    For i = 0 To .Items.Count - 1
                        ' Column 12 holds the mobile number, and only trimmed lengths from 10 to
                        ' 12 characters qualify. A 10-digit entry is queued, while a 7-character
                        ' or blank entry is skipped without any message.
                        If Len(Trim(.Items(i).SubItems(12).Text)) >= 10 And Len(Trim(.Items(i).SubItems(12).Text)) <= 12 Then
                            TmsgBody = ""
                            Tstr = "'"
                            ' Tstr collects the column list and TmsgBody the matching value list.
                            ' Each column name appended below is paired with a value appended in
                            ' the same order, so adding or moving a column means changing both
                            ' strings together.
                            Tstr = "Message"
                            ' The body opens with a quote, then Mr/Ms., the customer name from
                            ' column 2 cut to 30 characters, the typed message and the value in
                            ' column 1. Every single quote is doubled so the text stays inside one
                            ' SQL string literal.
                            TmsgBody = "'Mr/Ms." & Replace(Trim(Mid(Trim(.Items(i).SubItems(2).Text), 1, 30)), "'", "''") & " " & Replace(TMessage, "'", "''") & " " & Replace(Trim(.Items(i).SubItems(1).Text), "'", "''")
                            ' For one particular company code a fixed signature replaces the
                            ' form's CompanyName. In both branches the appended quote closes the
                            ' Message literal.
                            If UCase(Trim(conset.compcode)) = "SRILJ" Then
                                TmsgBody = TmsgBody + ". By " & "Golden Ornaments" & "'"
                            Else
                                TmsgBody = TmsgBody + ". By " & UCase(Trim(Me.CompanyName)) & "'"
                            End If
                            Tstr = Tstr & ",INSERTDATE"
                            ' The date is stored as text in dd/MMM/yyyy form. The time is built
                            ' from unpadded parts, so 9:05:07 is written as 9:5:7.
                            TmsgBody = TmsgBody & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                            Tstr = Tstr & ",INSERTTIME"
                            TmsgBody = TmsgBody + ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

                            Tstr = Tstr & ",SEND"
                            ' Each row is queued with SEND set to N and an empty PORTNO. Nothing
                            ' in this method sends the SMS itself.
                            TmsgBody = TmsgBody & ",'N'"
                            Tstr = Tstr & ",PORTNO"
                            TmsgBody = TmsgBody & ",''"
                            Tstr = Tstr & ",Node_Id"
                            TmsgBody = TmsgBody & "," & "'" & Trim(conset.Node_ID) & "'"
                            Tstr = Tstr & ",CUSCODE"
                            Tstr = Tstr & ",Mobile"
                            ' CUSCODE is always written as 0. Mobile gets the trimmed,
                            ' quote-escaped number from column 12.
                            TmsgBody = TmsgBody & ",0"
                            TmsgBody = TmsgBody & ",'" & Replace(Trim(.Items(i).SubItems(12).Text), "'", "''") & "'"
                            ' A failed insert only shows a message for that row. The loop goes on
                            ' with the remaining rows, and Over is shown afterwards either way.
                            If conset.SKCREATE("insert into SMSTable(" & Tstr & ") values (" & TmsgBody & ")", conset.MainCon) = False Then
                                MsgBox("Send Error")
                            End If
                        End If
                    Next
                End With
                MsgBox("Over")
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.F4 Then
            ' No is the default, so Enter gives the plain export through ListViewToExcel, while
            ' Yes uses ListViewToExcelColor. Both branches report the Boolean result they get
            ' back.
            If MsgBox("With Color", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Ravi") = MsgBoxResult.No Then
                If resChanger.ListViewToExcel(LstAll) = True Then
                    MsgBox("Expot Over")
                Else
                    MsgBox("Export Failure")
                End If
            Else
                If resChanger.ListViewToExcelColor(LstAll) = True Then
                    MsgBox("Expot Over")
                Else
                    MsgBox("Export Failure")
                End If
            End If

            Exit Sub
        End If
        If e.KeyCode = Keys.B Then
            ' B only reveals RichTextBox1 at a height of 300. Nothing in this handler hides it
            ' again.
            RichTextBox1.Visible = True
            RichTextBox1.Height = 300
            Exit Sub
        End If
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim cmd As SqlDataReader
            ' PagNo is cleared before any print choice is made.
            PagNo = 0
            With LstAll
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The 40 column option hands the whole job to Col40Print and returns at once.
                    If MsgBox("Do You Want 40 Column Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Col40Print()
                        Exit Sub
                    ElseIf MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        LazPrint = True
                        PrintAdd = False
                        PrintAdd1 = False
                        ' Cancelling the printer dialog leaves without printing. By this point
                        ' LazPrint and both PrintAdd flags have already been set.
                        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        PrintName = SKPrintDialog.PrinterSettings.PrinterName
                        SKPrint.PrinterSettings.PrinterName = PrintName
                        SKPrint.PrinterSettings.Copies = 1
                        ' The row pointer and all eight total fields are cleared before
                        ' SKPrint.Print starts, so a printout does not inherit totals from an
                        ' earlier run.
                        Currow = 0
                        camt = 0
                        CWt = 0
                        CTotAmt = 0
                        CTotWt = 0
                        DAmt = 0
                        DWt = 0
                        DTotAmt = 0
                        DTotWt = 0
                        SKPrint.Print()
                    Else
                        LazPrint = False
                        camt = 0
                        CWt = 0
                        DAmt = 0
                        DWt = 0
                        CTotAmt = 0
                        CTotWt = 0
                        DTotAmt = 0
                        DTotWt = 0
                        ' Text mode writes to file number 1 in the application's directory,
                        ' overwriting any earlier SKSavName.txt. That number must be closed before
                        ' it is reused for the batch file below.
                        FileOpen(1, conset.SKCurDir & "\SKSavName.txt", OpenMode.Output, OpenAccess.Write,, Len(1))
                        CompanyHead()
                        Tstr = ""
                        ' Header and data lines use the same widths. LSet pads or cuts text on the
                        ' right and RSet aligns it to the right. A name longer than 20 characters
                        ' is cut to 20, and an amount of 1500.00 fills the last 7 of its 14
                        ' characters. Columns 11 to 13 are not printed, but column 14 is.
                        Tstr = Tstr & LSet(.Columns(1).Text, 11)
                        Tstr = Tstr & Space(1) & LSet(.Columns(2).Text, 20)
                        Tstr = Tstr & Space(1) & RSet(.Columns(3).Text, 8)
                        Tstr = Tstr & Space(1) & RSet(.Columns(4).Text, 14)
                        Tstr = Tstr & Space(1) & RSet(.Columns(5).Text, 10)
                        Tstr = Tstr & Space(1) & RSet(.Columns(6).Text, 14)
                        Tstr = Tstr & Space(1) & RSet(.Columns(7).Text, 10)
                        Tstr = Tstr & Space(1) & RSet(.Columns(8).Text, 4)
                        Tstr = Tstr & Space(1) & LSet(.Columns(9).Text, 14)
                        Tstr = Tstr & Space(1) & LSet(.Columns(10).Text, 10)
                        Tstr = Tstr & Space(1) & RSet(.Columns(14).Text, 8)
                        PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                        ' Every report line is prefixed with character code 15.
                        PrintLine(1, Chr(15) & Tstr)
                        PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                        LineCount = LineCount + 3
                        For i = 0 To .Items.Count - 1
                            Tstr = ""
                            Tstr = Tstr & LSet(.Items(i).SubItems(1).Text, 11)
                            Tstr = Tstr & Space(1) & LSet(.Items(i).SubItems(2).Text, 20)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(3).Text, 8)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(4).Text, 14)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(5).Text, 10)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(6).Text, 14)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(7).Text, 10)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(8).Text, 4)
                            Tstr = Tstr & Space(1) & LSet(.Items(i).SubItems(9).Text, 14)
                            Tstr = Tstr & Space(1) & LSet(.Items(i).SubItems(10).Text, 10)
                            Tstr = Tstr & Space(1) & RSet(.Items(i).SubItems(14).Text, 8)
                            PrintLine(1, Chr(15) & Tstr)
                            LineCount = LineCount + 1
                            'Main Add
                            If ChkAddress.Checked = True Then
                                cmd = Nothing
                                Dim tp As String = ""
                                tp = ""
                                cmd = conset.SKDATA("select * from Customer where cuscode=(select top 1 Cuscode from " & conset.TRANDB & ".Dbo.SavMaster S where SavNo='" & Replace(Trim(.Items(i).SubItems(1).Text), "'", "''") & "' and isnull(de,'')<>'Y' )", conset.MainCon)
                                R = 0
                                ' If no customer matches, no address line is printed. The reader
                                ' is closed in both cases before the next row, because the
                                ' connection is used again for the next lookup.
                                If cmd.Read = True Then
                                    ' The address line is indented 12 spaces and joins only
                                    ' non-blank fields with commas. The sof field is added without
                                    ' a leading comma, so when sof is blank the next present field
                                    ' begins with a comma.
                                    Tstr = Space(12)
                                    tp = IIf(cmd!sof & "" = "", "", cmd!sof)
                                    If Trim(tp) <> "" Then Tstr = Tstr & tp
                                    tp = ""
                                    tp = IIf(cmd!cof & "" = "", "", cmd!cof)
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    tp = IIf(cmd!doorno & "" = "", "", cmd!doorno)
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    tp = IIf(cmd!add1 & "" = "", "", cmd!add1)
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    tp = IIf(cmd!add2 & "" = "", "", cmd!add2)
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    tp = IIf(cmd!add3 & "" = "", "", cmd!add3)
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp

                                    tp = ""
                                    tp = IIf(cmd("area") & "" = "", "", cmd("area"))
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    ' City and pincode share one part, separated by three spaces.
                                    ' Trim removes those spaces when both values are empty, so the
                                    ' part is then left out.
                                    tp = IIf(cmd("city") & "" = "", "", cmd("city")) & "   " & IIf(cmd("pincode") & "" = "", "", cmd("pincode"))
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    tp = IIf(cmd("phone") & "" = "", "", cmd("phone"))
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    tp = ""
                                    tp = IIf(cmd("cell") & "" = "", "", cmd("cell"))
                                    If Trim(tp) <> "" Then Tstr = Tstr & ", " & tp
                                    PrintLine(1, Chr(15) & Tstr)
                                    LineCount = LineCount + 1
                                End If
                                cmd.Close()
                            End If
                            ' Only rows whose first column gives a non-zero number are added to
                            ' the totals. Val returns 0 for blank or non-numeric text, so such
                            ' rows print but are not counted. Columns 4 and 6 go into the amount
                            ' fields and columns 5 and 7 into the weight fields, each added to
                            ' both a page total and a running total.
                            If Val(.Items(i).SubItems(0).Text) <> 0 Then
                                camt = camt + Val(.Items(i).SubItems(4).Text)
                                CWt = CWt + Val(.Items(i).SubItems(5).Text)
                                CTotAmt = CTotAmt + Val(.Items(i).SubItems(4).Text)
                                CTotWt = CTotWt + Val(.Items(i).SubItems(5).Text)
                                DAmt = DAmt + Val(.Items(i).SubItems(6).Text)
                                DWt = DWt + Val(.Items(i).SubItems(7).Text)
                                DTotAmt = DTotAmt + Val(.Items(i).SubItems(6).Text)
                                DTotWt = DTotWt + Val(.Items(i).SubItems(7).Text)
                            End If
                            ' Once more than 60 lines have been counted, the footer prints the
                            ' current page totals and clears them. It then prints the running
                            ' totals, ejects the page with form feed character 12, and repeats the
                            ' company heading and column header.
                            If LineCount > 60 Then
                                PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                                Tstr = ""
                                Tstr = Tstr & RSet(" ", 11)
                                Tstr = Tstr & Space(1) & LSet("Current Page Total", 28)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(camt), "0.00"), 14)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(CWt), "0.000"), 10)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(DAmt), "0.00"), 14)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(DWt), "0.000"), 10)
                                Tstr = Tstr & Space(1) & LSet(" ", 12)
                                PrintLine(1, Chr(15) & Tstr)
                                camt = 0
                                CWt = 0
                                DAmt = 0
                                DWt = 0
                                PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                                Tstr = ""
                                Tstr = Tstr & RSet(" ", 11)
                                Tstr = Tstr & Space(1) & LSet("Running Page Total", 28)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(CTotAmt), "0.00"), 14)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(CTotWt), "0.000"), 10)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(DTotAmt), "0.00"), 14)
                                Tstr = Tstr & Space(1) & RSet(Format(Val(DTotWt), "0.000"), 10)
                                Tstr = Tstr & Space(1) & LSet(" ", 12)
                                PrintLine(1, Chr(15) & Tstr)
                                PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                Tstr = ""
                                Tstr = Tstr & LSet(.Columns(1).Text, 11)
                                Tstr = Tstr & Space(1) & LSet(.Columns(2).Text, 20)
                                Tstr = Tstr & Space(1) & RSet(.Columns(3).Text, 8)
                                Tstr = Tstr & Space(1) & RSet(.Columns(4).Text, 14)
                                Tstr = Tstr & Space(1) & RSet(.Columns(5).Text, 10)
                                Tstr = Tstr & Space(1) & RSet(.Columns(6).Text, 14)
                                Tstr = Tstr & Space(1) & RSet(.Columns(7).Text, 10)
                                Tstr = Tstr & Space(1) & RSet(.Columns(8).Text, 4)
                                Tstr = Tstr & Space(1) & LSet(.Columns(9).Text, 14)
                                Tstr = Tstr & Space(1) & LSet(.Columns(10).Text, 10)
                                Tstr = Tstr & Space(1) & RSet(.Columns(14).Text, 8)
                                PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                                PrintLine(1, Chr(15) & Tstr)
                                PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                                LineCount = LineCount + 3
                            End If
                        Next
                        ' At the end only the current page total is printed. The running totals
                        ' are cleared without being printed.
                        PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                        Tstr = ""
                        Tstr = Tstr & RSet(" ", 11)
                        Tstr = Tstr & Space(1) & LSet("Current Page Total", 28)
                        Tstr = Tstr & Space(1) & RSet(Format(Val(camt), "0.00"), 14)
                        Tstr = Tstr & Space(1) & RSet(Format(Val(CWt), "0.000"), 10)
                        Tstr = Tstr & Space(1) & RSet(Format(Val(DAmt), "0.00"), 14)
                        Tstr = Tstr & Space(1) & RSet(Format(Val(DWt), "0.000"), 10)
                        Tstr = Tstr & Space(1) & LSet(" ", 12)
                        PrintLine(1, Chr(15) & Tstr)
                        camt = 0
                        CWt = 0
                        CTotAmt = 0
                        CTotWt = 0
                        PrintLine(1, "----------------------------------------------------------------------------------------------------------------------------------------")
                        Tstr = ""
                        ' A final form feed is added only when more than 47 lines have been
                        ' counted.
                        If LineCount > 47 Then PrintLine(1, Chr(12))
                        camt = 0
                        CWt = 0
                        DAmt = 0
                        DWt = 0
                        CTotAmt = 0
                        CTotWt = 0
                        DTotAmt = 0
                        DTotWt = 0
                        FileClose(1)
                        ' The batch file is written only when it does not exist yet, so an
                        ' existing one is reused unchanged. It copies the text file to the Prn
                        ' device and exits.
                        If Dir(conset.SKCurDir & "\SKSavName.Bat", FileAttribute.Normal) = "" Then
                            FileOpen(1, conset.SKCurDir & "\SKSavName.Bat", OpenMode.Output, OpenAccess.Write,, Len(1))
                            PrintLine(1, "type """ & conset.SKCurDir & "\SKSavName.txt""" & ">Prn")
                            PrintLine(1, "Exit")
                            FileClose(1)
                        End If
                        ' Shell starts the batch file minimized and returns without waiting, so
                        ' printing carries on after the handler ends.
                        Shell("""" & conset.SKCurDir & "\SKSavName.Bat""", AppWinStyle.MinimizedFocus)
                    End If
                End If
            End With
            Exit Sub
        End If

    End Sub
#End Region

End Class
