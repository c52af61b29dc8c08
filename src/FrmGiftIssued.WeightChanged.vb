' Adds to the FrmGiftIssued form class a TextChanged handler for TxtWt whose body runs no
' statements.
#Region "NameSpace"
Imports ADODB
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Management
Imports C1.Win.C1FlexGrid
#End Region
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

#Region "TextBox Event"
    ''' <summary>
    ''' With no Handles clause, this method runs only if some code attaches it with AddHandler.
    ''' </summary>
    Private Sub TxtWt_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

#End Region

End Class
