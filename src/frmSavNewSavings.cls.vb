' Declares frmSavNewSavings as a Windows Forms form and gives it one private parameterless method.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic.CallType


Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub cls()

    End Sub

End Class
