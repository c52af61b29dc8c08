' When the party selection changes, this looks up the chosen customer, fills LstName with the name
' as the column header and one row per non-blank address or contact field, then runs the view
' button's handler. The query goes through SKDATA on MainCon, and the form-level counter r is
' reset here.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim RSAddr As SqlDataReader
        Dim AddStr As String = ""
        With LstName
            .Items.Clear()
            ' Clear also removes the columns, so if no customer matches, the list stays empty with
            ' no header.
            .Clear()
            ' The code comes after the backtick. For "ABC Traders`1024", InStr gives 12, Mid from
            ' 13 gives "1024", and Val gives 1024. Text with no backtick parses from position 1,
            ' so a plain name gives 0.
            RSAddr = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer D where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
            r = 0
            Do While RSAddr.Read
                ' Clearing inside the loop means only the last matching row stays shown.
                .Clear()
                ' Appending "" turns a DBNull into an empty string before the comparison.
                .Columns.Add(IIf(RSAddr("cusname") & "" = "", "", RSAddr("cusname")), 500, HorizontalAlignment.Left)
                AddStr = ""
                AddStr = IIf(RSAddr("DealerSeal") & "" = "", "", RSAddr("DealerSeal"))
                ' Whitespace-only fields are skipped, so no blank rows appear.
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("sof") & "" = "", "", RSAddr("sof"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("cof") & "" = "", "", RSAddr("cof"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("doorno") & "" = "", "", RSAddr("doorno"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("add1") & "" = "", "", RSAddr("add1"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("add2") & "" = "", "", RSAddr("add2"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("add3") & "" = "", "", RSAddr("add3"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("area") & "" = "", "", RSAddr("area"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                ' City and pincode share one row. If both are empty, the three spaces trim to ""
                ' and the row is skipped.
                AddStr = IIf(RSAddr("city") & "" = "", "", RSAddr("city")) & "   " & IIf(RSAddr("pincode") & "" = "", "", RSAddr("pincode"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("phone") & "" = "", "", RSAddr("phone"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                AddStr = ""
                AddStr = IIf(RSAddr("cell") & "" = "", "", RSAddr("cell"))
                If Trim(AddStr) <> "" Then
                    .Items.Add(Trim(AddStr))
                End If
                r = r + 1
            Loop
            ' The reader is closed first, so the connection has no open reader when the view
            ' handler runs.
            RSAddr.Close()
        End With
        CmdView_Click(CmdView, SKClick)
    End Sub

End Class
