' Shows the address block of the party chosen in CmbParty1, then refreshes the outstanding view.
' The party code is parsed from the combo text, and one Customer row is read through SKDATA on
' MainCon. The row's non-blank address fields fill LstName under a column headed by the customer
' name, and CmdView_Click is then run as if it had been clicked.
Imports System.Data.SqlClient

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox

    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged

        Dim Rsname As SqlDataReader

        Dim StrName1 As String = ""
        With LstName
            .Items.Clear()
            .Clear()

            ' The customer code is the text after the first backtick: "Stores`105" gives InStr 7,
            ' Mid from 8 and Val 105. Without a backtick InStr returns 0, so the whole text goes
            ' to Val. DealerSeal comes from the first matching AcHeadMaster row in the TRANDB
            ' database.
            Rsname = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer D where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
            r = 0
            While Rsname.Read

                ' Clear removes both columns and items, so if several rows match, only the last
                ' row stays on screen.
                .Clear()
                ' Appending "" turns a DBNull field into an empty string, so missing fields never
                ' throw here; blank values are skipped below, so LstName gets no empty lines.
                .Columns.Add(IIf(Rsname("cusname") & "" = "", "", Rsname("cusname")), 500, HorizontalAlignment.Left)
                StrName1 = ""
                StrName1 = IIf(Rsname("DealerSeal") & "" = "", "", Rsname("DealerSeal"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("sof") & "" = "", "", Rsname("sof"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("cof") & "" = "", "", Rsname("cof"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("doorno") & "" = "", "", Rsname("doorno"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("add1") & "" = "", "", Rsname("add1"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("add2") & "" = "", "", Rsname("add2"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("add3") & "" = "", "", Rsname("add3"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("area") & "" = "", "", Rsname("area"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                ' City and pincode share one line. When both are empty, the three spaces trim to
                ' nothing and the line is skipped.
                StrName1 = IIf(Rsname("city") & "" = "", "", Rsname("city")) & "   " & IIf(Rsname("pincode") & "" = "", "", Rsname("pincode"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("phone") & "" = "", "", Rsname("phone"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                StrName1 = ""
                StrName1 = IIf(Rsname("cell") & "" = "", "", Rsname("cell"))
                If Trim(StrName1) <> "" Then .Items.Add(Trim(StrName1))

                r = r + 1
            End While
            Rsname.Close()
        End With
        ' Runs the view refresh only after LstName is filled, passing SKClick as the event
        ' arguments.
        Call CmdView_Click(CmdView, SKClick)
    End Sub
End Class
