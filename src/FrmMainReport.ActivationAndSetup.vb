' Each time this report is activated, it sizes itself to 1250 by 600 in normal state and minimizes
' every other open form except those tagged "mainform" or named like this one; construction makes
' it an MDI child of MainForm.
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    Dim TCuscodeB As String = ""
    Dim TCuscodeD As String = ""
    Dim TCuscodeS As String = ""
    Dim TCuscodeT As String = ""
    Dim StrEstimate As String = ""
    Dim r As Integer = 0
    Private Sub FrmMainReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Both matching branches leave the form untouched, and Trim lets padded tags or names
            ' still match; only forms matching neither are minimized.
            If Trim(frm.Tag) = "mainform" Then
            ElseIf Trim(frm.Name) = Me.Name Then
            Else
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
