' Handles clicks on the CmdSave button of the partial TransactionRecFrm form, bound through the
' Handles clause.
Imports System.Data.OleDb
Imports OBVITO.ClsMain
Imports OBVITO.ClsMain.Temp
Imports System.Data.SqlClient
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub


End Class
