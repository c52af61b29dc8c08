' Sets up the form each time it is activated: a fixed size, the current user's name and code taken
' from the main form, and a call to VisibleSep.
Imports OBVITO.ModFunctions
Imports OBVITO.ModProcesses
Imports OBVITO.ModuleGlobal
Imports OBVITO.ModRptFunctions
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient
Imports ADODB
Imports C1.Win.C1FlexGrid
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents CmdStart As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button

    Private Sub frmTaged_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so any resizing done by the user is undone whenever the form
        ' regains focus.
        Me.Width = 1020
        Me.Height = 555
        Me.KeyPreview = True
        Me.lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        Me.lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        Me.WindowState = FormWindowState.Normal

    
        Call VisibleSep()

    End Sub

    ''' <summary>
    ''' Because KeyPreview is set on activation, this handler sees keystrokes before the focused
    ''' control does.
    ''' </summary>
    Private Sub frmTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown


    End Sub


End Class
