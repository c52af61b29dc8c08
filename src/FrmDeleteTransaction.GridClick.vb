' Clicks on both grids, Msf and MsfMainDB, share one handler.
Imports System.Data.OleDb
Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The body is empty, so clicking either grid changes nothing.
    ''' </summary>
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click, MsfMainDB.Click

    End Sub
End Class
