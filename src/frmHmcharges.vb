' Declares the designer half of a Windows form: the disposal of its component container, its
' checked-list, list-view and grid controls, and form-level state that any part of the partial
' class can reach, namely SQL commands, transactions, a data reader and filter strings.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose call, and only if it was ever
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents LstParty As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListParty As System.Windows.Forms.ListView
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents ListTagType As System.Windows.Forms.ListView
    Friend WithEvents ListBranch As System.Windows.Forms.ListView
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents ListSize As System.Windows.Forms.ListView
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents LstMetal As System.Windows.Forms.ListView

    Dim r As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim Entmode As Integer
    Dim chk As Boolean
    Dim procode As String
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    ''' <summary>
    ''' An open reader blocks other commands on its connection until it is closed, unless multiple
    ''' active result sets are enabled.
    ''' </summary>
    Dim rss As SqlDataReader
    Dim Productfilter As String
    Dim ProductfilterD As String
    Dim MetalFilter As String
End Class
