' Sets up the savings abstract form as a child window of MainForm. Each time it is activated, it
' resizes itself, shows or hides the details checkbox according to the user's SK13 rights, and
' minimizes the other open forms.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
#End Region
    Dim cuspurity As Double = 0
    Dim camt As Double = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub frmSavingsAbstruct_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1020 : Me.Height = 650
        Me.KeyPreview = True
        ' A hidden checkbox is also unchecked, so details cannot stay switched on where the user
        ' cannot see them.
        If conset.SKVisible("SK13", Val(conset.UserCode)) = True Then
            ChkDetails.Visible = True
        Else
            ChkDetails.Checked = False
            ChkDetails.Visible = False
        End If
        ' A visible checkbox is still forced off when SK13 access is denied.
        If conset.SKAccess("SK13", Val(conset.UserCode)) = False Then ChkDetails.Checked = False
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim fm As Form
        For Each fm In Application.OpenForms
            ' Only forms tagged "mainform" and this form itself stay unminimized.
            If Trim(fm.Tag) <> "mainform" And Trim(fm.Name) <> Me.Name Then
                fm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
