Imports System.Data.SqlClient
''' <summary>
''' The general SMS screen's start and its controls' handlers: the business-line and category
''' lists that F1 in the customer list (LstAll) filters by, the message queued in SMSTable for the
''' ticked customers as the rate SMS of FrmMarketRate queues it (the SMS program sends the rows
''' marked SEND N), the same message by e-mail or WhatsApp, and the picture file sent with it.
''' </summary>
Partial Public Class FrmGeneralSms

    Private Sub FrmGeneralSms_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        With CboProject
            .Clear()
            .Columns.Add("Project", 150)
            For Each Project As String In {"ALL`0", "SAVINGS`1", "LOAN`2", "ACCOUNTS`3", "JEWELLERS`4"}
                .Items.Add(Project)
            Next
            .Items(0).Checked = True
        End With
        With LstCategory
            .Clear()
            .Columns.Add("Category", 150)
            .Items.Add("ALL").Checked = True
            Dim Rs As SqlDataReader = SKDATA("select distinct Category from .dbo.Params with (nolock) where isnull(Category,'')<>'' and isnull(Active,'')<>'N' order by Category", MainCon)
            Do While Rs.Read
                .Items.Add(Trim(Rs("Category") & ""))
            Loop
            Rs.Close()
        End With
        ' F1 in the customer list fills 14 columns of MsfAll, which F4 exports.
        MsfAll.Rows.Count = 1 : MsfAll.Cols.Count = 14
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then '--- Enter
            Str.backcolor = Color.Aqua
        Else '--- Leave
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub Text_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFile.Enter, TxtNodeNo.Enter, TxtPortNo.Enter, TxtSMSmsg.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFile.Leave, TxtNodeNo.Leave, TxtPortNo.Leave, TxtSMSmsg.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>The SMS port and node only go into the queued rows; the file's picture is shown.</summary>
    Private Sub Text_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNodeNo.TextChanged, TxtPortNo.TextChanged, TxtFile.TextChanged
        If sender Is TxtFile Then PictWhatsApp.ImageLocation = IIf(IO.File.Exists(Trim(TxtFile.Text)), Trim(TxtFile.Text), Nothing)
    End Sub

    Private Sub TxtSMSmsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSMSmsg.TextChanged
        LblHelp.Text = "Message " & Len(TxtSMSmsg.Text) & " / " & TxtSMSmsg.MaxLength
    End Sub

    Private Sub TxtSMSmsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSMSmsg.KeyDown
        If e.KeyCode = Keys.Enter Then cmdSMS.Focus()
    End Sub

    Private Sub TxtFile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFile.KeyDown
        If e.KeyCode = Keys.F1 Then
            CmdBrowse_Click(CmdBrowse, e)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtSMSmsg.Focus()
        End If
    End Sub

    Private Sub CmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click, Label2.Click
        SKOpenFileDialog.FileName = ""
        SKOpenFileDialog.Filter = "Pictures|*.jpg;*.jpeg;*.png;*.bmp|All Files|*.*"
        If SKOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then TxtFile.Text = SKOpenFileDialog.FileName
    End Sub

    ''' <summary>Enter moves from the business lines to the categories, and from there loads the customers (F1 of the list).</summary>
    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.Enter Then LstCategory.Focus()
    End Sub

    Private Sub LstCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstAll_KeyDown(LstAll, New KeyEventArgs(Keys.F1))
            LstAll.Focus()
        End If
    End Sub

    Private Sub Lists_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.SelectedIndexChanged, LstCategory.SelectedIndexChanged
        LblHelp.Text = "[SPACE]  SELECT / UNSELECT  [ENTER]  NEXT"
    End Sub

    Private Sub LstAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAll.Leave
        LblHelp.Text = " "
    End Sub

    Private Sub LstAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAll.SelectedIndexChanged
        LblRecords.Text = "Total Records : " & LstAll.Items.Count & "  Selected Records : " & LstAll.CheckedItems.Count
    End Sub

    ''' <summary>The customer moved to shows their e-mail address.</summary>
    Private Sub LstAll_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LstAll.ItemSelectionChanged
        If e.IsSelected And e.Item.SubItems.Count > 10 Then TXTEMAIL.Text = Trim(e.Item.SubItems(10).Text)
    End Sub

    ''' <summary>Queues the message for each ticked customer's mobile in SMSTable, unsent.</summary>
    Private Sub cmdSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMS.Click
        If Trim(TxtSMSmsg.Text) = "" Then MsgBox("Invalid Message") : TxtSMSmsg.Focus() : Exit Sub
        If LstAll.CheckedItems.Count = 0 Then MsgBox("No Customer Selected") : LstAll.Focus() : Exit Sub
        If MsgBox("Do You Want Confirm Send SMS", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravi") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(MainStr)
        Con.Open()
        Dim Cmd As New SqlCommand("insert into SMSTable (Message,INSERTDATE,INSERTTIME,SEND,PORTNO,TemplateId,Node_Id,CUSCODE,Mobile) values (@Message,@Today,@Time,'N',@PortNo,'',@Node_Id,@CusCode,@Mobile)", Con)
        Dim Count As Integer = 0
        For Each It As ListViewItem In LstAll.CheckedItems
            Dim Mobile As String = Trim(It.SubItems(9).Text)
            ' As the rate SMS: only numbers of 10 or 11 characters are queued.
            If Len(Mobile) < 10 Or Len(Mobile) > 11 Then Continue For
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Message", Trim(TxtSMSmsg.Text))
            Cmd.Parameters.AddWithValue("@Today", Now.Date)
            Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.Parameters.AddWithValue("@PortNo", Trim(TxtPortNo.Text))
            Cmd.Parameters.AddWithValue("@Node_Id", Trim(TxtNodeNo.Text))
            Cmd.Parameters.AddWithValue("@CusCode", Val(It.SubItems(12).Text))
            Cmd.Parameters.AddWithValue("@Mobile", Mobile)
            Cmd.ExecuteNonQuery()
            Count += 1
        Next
        Con.Close()
        MsgBox(Count & " SMS Send Kindly Check SMS Start in File Menu")
    End Sub

    ''' <summary>Mails the message (and the picture file) to the ticked customers' addresses, through the mail account in ParamControl.</summary>
    Private Sub cmdemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdemail.Click
        Dim SMTP As String = LCase(Trim(SKPARAMCONTROL("EMAIL_ID", "PARAMTEXT")))
        Dim PSWD As String = SKPARAMCONTROL("EMAIL_PASSWORD", "PARAMTEXT")
        If SMTP = "" Then MsgBox("Invalid Email_ID kindly EMAIL_ID Set in ParamControl") : Exit Sub
        If Trim(PSWD) = "" Then MsgBox("Invalid Email_Password kindly EMAIL_PASSWORD Set in ParamControl") : Exit Sub
        If Trim(TxtSMSmsg.Text) = "" Then MsgBox("Invalid Message") : TxtSMSmsg.Focus() : Exit Sub
        Dim Server As String = Trim(SKPARAMCONTROL("EMAILSERVERNAME", "PARAMTEXT")), Port As String = Trim(SKPARAMCONTROL("EMAILSERVERPORTNO", "PARAMTEXT"))
        Dim SMTPControl As New System.Net.Mail.SmtpClient(IIf(Server = "", "smtp.gmail.com", Server), Val(IIf(Port = "", "587", Port)))
        SMTPControl.Credentials = New System.Net.NetworkCredential(SMTP, PSWD)
        SMTPControl.EnableSsl = True
        Dim Count As Integer = 0
        Try
            For Each It As ListViewItem In LstAll.CheckedItems
                If InStr(Trim(It.SubItems(10).Text), "@") = 0 Then Continue For
                mail = New System.Net.Mail.MailMessage(New System.Net.Mail.MailAddress(SMTP, COM), New System.Net.Mail.MailAddress(Trim(It.SubItems(10).Text)))
                mail.Subject = COM
                mail.Body = Trim(TxtSMSmsg.Text)
                If IO.File.Exists(Trim(TxtFile.Text)) Then mail.Attachments.Add(New System.Net.Mail.Attachment(Trim(TxtFile.Text)))
                SMTPControl.Send(mail)
                Count += 1
            Next
        Catch ex As Exception
            MsgBox(ex.Message) : Exit Sub
        End Try
        MsgBox(Count & " Mail Send")
    End Sub

    ''' <summary>Opens WhatsApp's chat with the customer moved to, the message filled in.</summary>
    Private Sub PictWhatsApp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictWhatsApp.Click
        If LstAll.SelectedItems.Count = 0 Then MsgBox("No Customer Selected") : Exit Sub
        Dim Mobile As String = Trim(LstAll.SelectedItems(0).SubItems(9).Text)
        If Len(Mobile) < 10 Then MsgBox("Invalid CellNo") : Exit Sub
        Dim Url As String = "https://wa.me/91" & Microsoft.VisualBasic.Right(Mobile, 10) & "?text=" & Uri.EscapeDataString(Trim(TxtSMSmsg.Text))
        ' Mono 6 no longer hands an address to the desktop's opener: there xdg-open is called.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Process.Start("xdg-open", Url) Else Process.Start(Url)
    End Sub
End Class
