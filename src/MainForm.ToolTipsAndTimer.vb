' Declares the main form's two tooltip components and one timer, using WithEvents so Handles
' clauses can attach to their events.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
#End Region 
End Class
