' Starts a new separating entry: it resets the dates to the server date, proposes the next
' separating number from BControl, then replaces the dates with the latest session date for
' project 4 before clearing the form and focusing the metal box.
Imports System.Data.SqlClient

Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        StrDates = ""
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy")

        dtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        dtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")

        TxtRecIssNo.Text = ""
        Dim rsRGF As SqlDataReader = SKDATA("Select * from BControl", TranCon)
        If rsRGF.Read Then
            ' Val turns a null or empty SeperateNo into 0, so a stored 41 yields 42 and a missing
            ' value yields 1.
            TxtRecIssNo.Text = Val(rsRGF("SeperateNo") & "")
        End If

        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        MsfShow.Visible = False

        ' Max always returns a row, holding null when no session exists, so that case reaches the
        ' message at 30 and the server dates stay.
        rsRGF = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If rsRGF.Read Then
            If Trim(rsRGF("Dates") & "") <> "" Then
                DtpBillDate.Value = Format((rsRGF("Dates")), "dd/MMM/yyyy")
                dtpFrDate.Value = Format((rsRGF("Dates")), "dd/MMM/yyyy")
                dtpToDate.Value = Format((rsRGF("Dates")), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        cls()
        CboMetal.Focus()

    End Sub

End Class
