' Declares the main window as a Windows Forms form, written as a partial class so
' designer-generated members and hand-written code build one type. Most fields are menu items
' declared WithEvents, so any method of the class with a Handles clause on one of them is bound to
' its events. Public ADO.NET fields (adapter, command builder, table, row, commands, reader) and a
' few scalars are shared mutable state that any code holding the form can read or replace. Private
' strings and flags are reachable only from within the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents binds handlers to whatever object the field currently holds, so assigning a new
    ''' MenuItem moves the Handles bindings to it and leaves the old item without them.
    ''' </summary>
    Friend WithEvents MnuTransaction As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEstimate As System.Windows.Forms.MenuItem
    Friend WithEvents MnuJournal As System.Windows.Forms.MenuItem
    Friend WithEvents MnuReport As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A MainMenu is the container whose MenuItems collection carries the top-level entries; the
    ''' items below become visible only once they are added to it or to one of its items.
    ''' </summary>
    Friend WithEvents SKMainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MnuClear As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOperatorLogRelease As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSetup As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGeneralMaster As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuImportTransactions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCashTransfer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDeleteTransactions As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSales As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerFollowUp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCashReceiptsPayments As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBankReceiptsPayments As System.Windows.Forms.MenuItem
    Friend WithEvents MnuContra As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInventory As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSmithReceipt As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSmithReturn As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBarcodeGeneration As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLotClosing As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSmithBalanceConversion As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSmithIssueBalanceReceipt As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem57 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBranchIssue As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBranchReceipt As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSeperating As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAssembling As System.Windows.Forms.MenuItem
    Friend WithEvents MnuExchanging As System.Windows.Forms.MenuItem
    Friend WithEvents MnuMelting As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTesting As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLedger As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTax As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOperatorStaff As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCreditCard As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSmith As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLab As System.Windows.Forms.MenuItem
    Friend WithEvents MnuExchanger As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCashCounter As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInventoryMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MnuWornOutInWard As System.Windows.Forms.MenuItem

    Public rep As Short
    ''' <summary>
    ''' A SqlCommandBuilder derives insert, update and delete commands for its SqlDataAdapter from
    ''' the adapter's select command, which must return a primary key or unique column for that to
    ''' succeed.
    ''' </summary>
    Public Cmd1 As SqlClient.SqlCommandBuilder
    Public Ada1 As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' The DataTable is what an adapter fills and later writes back, and a DataRow belongs to
    ''' exactly one table.
    ''' </summary>
    Public rs As DataTable
    Public Row As DataRow
    Public StrSql As SqlClient.SqlCommand
    Public StrSqlT As SqlClient.SqlCommand
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy, so other commands on that connection fail
    ''' until the reader is closed unless multiple active result sets are enabled.
    ''' </summary>
    Public RSS As SqlClient.SqlDataReader
    Public sktran As Short
    Public skcus As String
    Public skcuscode As Double
    Private pass As String
    Private StrMnuNameO As String
    Private ClickedButtonName As String
    Private MenuShow As Boolean
    Private FormLoaded As Boolean
    ''' <summary>
    ''' Dim at class level makes these fields Private, the same as the explicitly private ones
    ''' above.
    ''' </summary>
    Dim dria As String
    Dim drib As Integer
    Dim dric As Integer
    Public addr As Short
End Class
