' Highlights a focused control and rebuilds the party list for the report form. BackColorSk paints
' a control aqua or white. FillPartys clears CmbLedger, adds "ALL", then lists the account heads
' that are not flagged deleted, sorted by customer name, narrowed to the category in CboType
' unless that is ALL or blank. It reads over the shared TranCon connection, which it closes and
' reopens first.
Imports System.Data.SqlClient
Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives aqua and
    ''' every other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Fills the party list with "ALL" and the ledgers of AcHeadMaster ("name`code"), of the
    ''' chosen category only unless the type is ALL or blank.
    ''' </summary>
    Private Sub FillPartys()
        With CmbLedger
            .Items.Clear()
            .Items.Add("ALL")
            Dim Str As String = ""
            Dim Category As String = ""
            ' CusName comes from a per-row subquery into the customer table of the MAINDB
            ' database.
            Str = "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
            Else
                Category = Trim(CboType.Text)
                Str = Str & " and isnull(Category,'')=@Category "
            End If
            Str = Str & " Order By CusName"
            Dim Cmd As New SqlCommand(Str, TranCon)
            If Category <> "" Then Cmd.Parameters.AddWithValue("@Category", Category)
            ' The connection is closed before opening, so Open does not fail on a connection left
            ' open.
            If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
            Cmd.Connection.Open()
            Dim Rs As SqlDataReader = Cmd.ExecuteReader
            r = 0
            While Rs.Read
                ' Example: name " Gold Works " with CusCode "12" is added as "Gold Works`12".
                .Items.Add(Trim(Rs.Item("CusName") & "") & "`" & Val(Rs.Item("CusCode") & ""))
                r = r + 1
            End While
            Rs.Close()
            If r > 0 Then
                ' Item 0 is always "ALL", so the selection resets to ALL whenever at least one
                ' party was read.
                .Text = .Items.Item(0)
            Else
                MsgBox("Party Name Empty")
            End If
        End With
    End Sub
End Class
