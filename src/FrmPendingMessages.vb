Imports System.Data.SqlClient

''' <summary>
''' The messages the tray icon of MainForm counts: the LANVALIOMessage rows of this workstation's
''' Node_ID that are not marked Adjt='Y', one line each with all their columns.
''' </summary>
Public Class FrmPendingMessages

    Private Sub FrmPendingMessages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Cmd As SqlCommand
        Dim Rs As SqlDataReader
        Dim I As Integer
        LstMessages.Items.Clear()
        LstMessages.Columns.Clear()
        Cmd = New SqlCommand("select * from .dbo.LANVALIOMessage with (nolock) where Node_ID=@Node_ID and isnull(Adjt,'')<>'Y'", BackCon)
        Cmd.Parameters.AddWithValue("@Node_ID", Trim(Node_ID & ""))
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Rs = Cmd.ExecuteReader
        For I = 0 To Rs.FieldCount - 1
            LstMessages.Columns.Add(Rs.GetName(I), 150)
        Next
        Do While Rs.Read
            Dim Itm As New ListViewItem(CStr(Rs(0) & ""))
            For I = 1 To Rs.FieldCount - 1
                Itm.SubItems.Add(Rs(I) & "")
            Next
            LstMessages.Items.Add(Itm)
        Loop
        Rs.Close()
        Cmd.Connection.Close()
    End Sub

    Private Sub FrmPendingMessages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
