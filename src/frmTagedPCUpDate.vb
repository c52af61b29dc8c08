' Declares the controls and working fields for one part of a partial Windows Forms class. The
' controls include three C1FlexGrid grids, text boxes for rates, amounts, weight and port details,
' a serial port, a progress bar, panels and check boxes. All controls are held WithEvents, so
' methods in the class with Handles clauses can react to their events. The other fields are plain
' flags, counters, totals and rate values, and each starts at its type's default (zero, False or
' Nothing) until code assigns it.
Imports System.io
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.Data.OleDb.OleDbConnection
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents control fields stay Nothing until designer initialization creates and assigns
    ''' them, so using one before that raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents MsfOrder As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TxtIGICt As System.Windows.Forms.TextBox
    Friend WithEvents TxtIGIRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtIGIAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents LblOperator As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents MsfTagedShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FrameWeightAuto As System.Windows.Forms.Panel
    Friend WithEvents TxtResultWtMachine As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetails As System.Windows.Forms.TextBox
    Friend WithEvents TxtPort As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A SerialPort must be opened before it can read, and only one process can hold a given port
    ''' open at a time.
    ''' </summary>
    Friend WithEvents SKSerialPort As System.IO.Ports.SerialPort
    Friend WithEvents FramePieceChange As System.Windows.Forms.Panel
    Friend WithEvents LBLPROCESS As System.Windows.Forms.Label
    Friend WithEvents SKBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label57 As System.Windows.Forms.Label
    ''' <summary>
    ''' ChkDefaultHUID and ChkWOPCTable are check boxes, so code reads their state through Checked
    ''' or CheckState.
    ''' </summary>
    Friend WithEvents ChkDefaultHUID As System.Windows.Forms.CheckBox
    Friend WithEvents FrameWastage As System.Windows.Forms.GroupBox
    Friend WithEvents CboBranchTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TxtGoldRate As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtPurity As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents ChkWOPCTable As System.Windows.Forms.CheckBox

    Private r As Integer
    Private IGIChargesSubCode As Integer
    Private Taged As Boolean
    Private AlpNumericTag As Boolean
    Private SubProductWiseWastage As Boolean
    Private DataFind As Boolean
    Private hCap As Integer
    Private StrPass As Boolean
    Private DateValid As Boolean
    Private b As String
    Private Flag As String
    ''' <summary>
    ''' These counters are Public, so code outside the class can read or set them. They are Double
    ''' rather than Integer and start at zero.
    ''' </summary>
    Public AddCnt As Double
    Public EditCnt As Double
    Public DeleteCnt As Double
    Public ViewCnt As Double
    Public PlusRate As Double

    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim EntMode As Integer
    Private SkCon As String
    Private StrColumn As String
    Private StrInsert As String
    Private CompanyCode As String
    Private PurCostPRG As String


    Private BooBranch As Boolean
    Private BooPCounter As Boolean
    Private BooProName As Boolean
    Private BooSubProName As Boolean
    Private BooTagtype As Boolean

    ''' <summary>
    ''' The E-prefixed totals are Doubles that start at zero, apart from ERno, which is a Long.
    ''' </summary>
    Private EPcS As Double
    Private ETotDiaPcs As Double
    Private ETotStPcs As Double
    Private EGrsWt As Double
    Private ENetWt As Double
    Private ERateId As Double
    Private ETotStWtCt As Double
    Private ETotDiaWtCt As Double
    Private ETotStWtGm As Double
    Private ETotDiaWtGm As Double
    Private ETotStWtTot As Double
    Private ETotDiaWtTot As Double
    Private ETotStWt As Double
    Private ETotStAmt As Double
    Private ETotDiaWt As Double
    Private ETotDiaAmt As Double
    Private ERno As Long
    Private StrBranchDataTransfer11 As String
    ''' <summary>
    ''' Four families of values follow the same pattern, each with Per, Fix, GM and Pcs variants.
    ''' Every one is a Double that starts at zero.
    ''' </summary>
    Private PWasPer As Double
    Private PWasFix As Double
    Private PWasGM As Double
    Private PWasPcs As Double
    Private PMCPer As Double
    Private PMCFix As Double
    Private PMCGM As Double
    Private PMCPcs As Double
    Private PHMPer As Double
    Private PHMFix As Double
    Private PHMGM As Double
    Private PHMPcs As Double
    Private PurRate As Double
    Private PRate As Double
    Private PPurity As Double
    ''' <summary>
    ''' PRG is a String, like PurCostPRG, and starts as Nothing rather than an empty string.
    ''' </summary>
    Private PRG As String


End Class
