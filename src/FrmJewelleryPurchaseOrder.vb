' Declares the controls and form-level state of a Windows Forms partial class: text boxes, labels,
' combo boxes, a date picker, a timer and a C1FlexGrid, plus counters, flags, strings and two
' SqlTransaction fields that persist for the form's lifetime.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets any code in the assembly reach these controls, and lets Handles
    ''' clauses attach event procedures to them that are rewired automatically when a field is
    ''' reassigned.
    ''' </summary>
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboManager As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboDelivery As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtTotWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotQty As System.Windows.Forms.TextBox
    Friend WithEvents MsfSaProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label

    ''' <summary>
    ''' Class-level Dim fields are Private and start at zero, False or Nothing until assigned, so
    ''' these counters and flags need no explicit initialisation before first use.
    ''' </summary>
    Dim EntMode As Integer
    Dim DeleteCnt As Integer
    Dim EditCnt As Integer
    Dim ViewCnt As Integer
    Dim r As Integer
    Dim ViewShowTF As Boolean
    Dim SaveYN As Boolean
    Dim Metals As String
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transactions stay Nothing until a connection's BeginTransaction assigns them; each
    ''' SqlTransaction belongs to one SqlConnection and cannot be reused after Commit or Rollback.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction


End Class
