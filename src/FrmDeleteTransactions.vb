' Partial form class that holds designer-managed components plus form-level SQL connection,
' transaction, command and reader fields, along with integer, string and Boolean state. Its
' Dispose override releases the component container before handing off to the base form.
Imports System.Data.Sql
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit dispose; the container may be
            ' Nothing when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label14 As System.Windows.Forms.Label

#Region "Variables"
    ''' <summary>
    ''' These fields are form-level, so every member of this partial class shares them.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction, MainConN As SqlConnection
    Dim TranConN As SqlConnection
    Dim StrSql As SqlCommand, StrSqlT As SqlCommand
    Dim StrsqlN As SqlCommand, StrsqlTN As SqlCommand
    Dim TmpCon As SqlConnection
    Dim RSS As SqlDataReader, RSSN As SqlDataReader
    Dim RSSNT As SqlDataReader
    Dim RowSet As Integer
    Dim Cond As Integer, BranchCode As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String, EntMode As Integer
    Dim SkCon As String
    Dim FetchName As String, TmpServerName As String
    Dim StrColumn As String, StrInsert As String
    Dim BooBranch As Boolean, BooPCounter As Boolean
    Dim BooProName As Boolean, BooSubProName As Boolean
    Dim BooTagtype As Boolean
#End Region
End Class
