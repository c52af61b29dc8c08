' Shows the recipient list's keyboard shortcuts in the form's help label whenever that list
' receives focus.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PaperKind
Imports System.IO.Ports
Imports System.Math
Imports System.Threading
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class FrmGeneralSms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers in the form bind to this tooltip's events through Handles clauses.
    ''' </summary>
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Private Sub LstAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAll.Enter
        ' Replaces whatever the help label showed before; nothing in this file restores it when
        ' focus leaves.
        LblHelp.Text = "[SPACE]  SELECT / UNSELECT  [A] SELECT ALL  [R]  UNSELECT ALL [P] PRINT  [F3]  NEW NAME ADD INSIDE"
    End Sub
End Class
