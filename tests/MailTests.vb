Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports OBVITO

' The mail buttons against the mail server replacement (stubs/Smtp, which test.sh starts on
' localhost:2526). The test gives ParamControl the settings that a user gives it in
' FrmParamControl (Rows.sql ships none), opens the screen as its menu handler does, and reads
' each message back from the replacement's folder.
Public Class MailTests
    Private Shared ReadOnly Port As String = If(Environ("OBVITO_SMTP_PORT") = "", "2526", Environ("OBVITO_SMTP_PORT"))
    Private Shared ReadOnly Folder As String = Path.Combine(If(Environ("OBVITO_SMTP_DIR") = "", "/var/tmp/obvito-smtp", Environ("OBVITO_SMTP_DIR")), "mail")
    Private Shared ReadOnly Codes() As String = {"EMAILSERVERNAME", "EMAILSERVERPORTNO", "EMAIL_ID", "EMAIL_PASSWORD"}

    ''' <summary>A header's value in a received message.</summary>
    Private Shared Function Header(ByVal mail As String, ByVal name As String) As String
        Return Regex.Match(mail, "^" & name & ": (.*)$", RegexOptions.Multiline).Groups(1).Value.Trim()
    End Function

    <Fact>
    Public Sub GeneralSmsMailsTheMessageAndPictureToTheTickedCustomersWithAnAddress()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' Three customers with a mobile: two with an address, one without.
        For i As Integer = 0 To 2
            Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Cell,Email,de) values (@n,@c,'CUSTOMER',@m,@e,'N')",
                 P("@n", n + i), P("@c", "MAIL" & (n + i)), P("@m", "9100" & (n + i)), P("@e", If(i < 2, "cus" & (n + i) & "@example.com", "")))
        Next
        Dim values() As String = {"localhost", Port, "shop@example.com", "secret"}
        For i As Integer = 0 To Codes.Length - 1
            Exec("DDDDDMAIN", "delete from ParamControl where ParamCode=@c", P("@c", Codes(i)))
            Exec("DDDDDMAIN", "insert into ParamControl (ParamCode,ParamText) values (@c,@t)", P("@c", Codes(i)), P("@t", values(i)))
        Next
        Dim photo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "offer" & n & ".jpg")
        Using b As New Bitmap(8, 8)
            b.Save(photo, Imaging.ImageFormat.Jpeg)
        End Using
        ' As MnuGeneralSMS_Click opens it.
        Dim screen As FrmGeneralSms = Global.OBVITO.My.MyProject.Forms.FrmGeneralSms
        OpenAsMenu(f, screen)
        Try
            Run(screen, "LstCategory_KeyDown", screen.LstCategory, Enter())
            Run(screen, "LstAll_KeyDown", screen.LstAll, New KeyEventArgs(Keys.Control Or Keys.R))
            For i As Integer = 0 To 2
                screen.LstAll.Items.Cast(Of ListViewItem).Single(Function(it) it.SubItems(9).Text = "9100" & (n + i)).Checked = True
            Next
            screen.TxtSMSmsg.Text = "Festival offer " & n
            screen.TxtFile.Text = photo
            Dim before() As String = Directory.GetFiles(Folder)
            Using a As New Answers("OK")
                screen.cmdemail.PerformClick()
                Assert.Equal({"2 Mail Send"}, a.Shown)
            End Using
            ' One message a customer with an address, from the shop's account, under the company's
            ' name, with the picture attached.
            Dim mails As List(Of String) = Directory.GetFiles(Folder).Except(before).Select(Function(m) File.ReadAllText(m)).Where(Function(m) m.Contains("Festival offer " & n)).ToList()
            Assert.Equal({"cus" & n & "@example.com", "cus" & (n + 1) & "@example.com"}, mails.Select(Function(m) Header(m, "To")).OrderBy(Function(t) t))
            For Each m As String In mails
                Assert.Equal("""" & conset.COM & """ <shop@example.com>", Header(m, "From"))
                Assert.Equal(conset.COM, Header(m, "Subject"))
                Assert.Contains("filename=offer" & n & ".jpg", m)
                Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(photo)), m.Replace(vbCrLf, ""))
            Next
        Finally
            screen.Close()
            File.Delete(photo)
            For Each c As String In Codes
                Exec("DDDDDMAIN", "delete from ParamControl where ParamCode=@c", P("@c", c))
            Next
        End Try
    End Sub
    <Fact>
    Public Sub GeneralSmsLoadedTwiceExportsEachCustomerOnceAndSpaceWithNoRowChangesNothing()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Cell,de) values (@n,@c,'CUSTOMER',@m,'N')", P("@n", n), P("@c", "LIST" & n), P("@m", "9200" & n))
        Dim screen As FrmGeneralSms = Global.OBVITO.My.MyProject.Forms.FrmGeneralSms
        OpenAsMenu(f, screen)
        Try
            ' Enter on the categories loads the list; a second load gives the export grid one row
            ' a customer, as the list has.
            Run(screen, "LstCategory_KeyDown", screen.LstCategory, Enter())
            Run(screen, "LstCategory_KeyDown", screen.LstCategory, Enter())
            Assert.NotEqual(0, screen.LstAll.Items.Count)
            Assert.Equal(screen.LstAll.Items.Count + screen.MsfAll.Rows.Fixed, screen.MsfAll.Rows.Count)
            ' Space with no row selected ticks nothing.
            screen.LstAll.SelectedItems.Clear()
            Dim ticked As Integer = screen.LstAll.CheckedItems.Count
            Run(screen, "LstAll_KeyDown", screen.LstAll, New KeyEventArgs(Keys.Space))
            Assert.Equal(ticked, screen.LstAll.CheckedItems.Count)
        Finally
            screen.Close()
            Exec("DDDDDMAIN", "delete from Customer where cuscode=@n", P("@n", n))
        End Try
    End Sub
End Class
