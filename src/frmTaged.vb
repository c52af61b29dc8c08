' Declares the controls and form-level state of the frmTaged Windows Form, as one part of a
' partial class marked as designer generated. Controls are standard Windows Forms types plus
' C1FlexGrid grids, a SerialPort and a ProgressBar, each held in a Friend WithEvents field. Below
' them come private and public fields that keep values between event calls: flags, counters,
' strings and grouped Double fields with E and P prefixes. Because they are declared at class
' level, every member of the partial class shares the same values for the life of each form
' instance.
Imports System.Data.SqlClient
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1BarCode
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO.Ports
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents, so code in the same assembly can reach it and
    ''' methods of this class can bind its events with a Handles clause. Each field stays Nothing
    ''' until a control instance is assigned to it.
    ''' </summary>
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents lbldelete As System.Windows.Forms.Label
    Friend WithEvents imgSave As System.Windows.Forms.PictureBox
    Friend WithEvents lbledit As System.Windows.Forms.Label
    Friend WithEvents imgDelete As System.Windows.Forms.PictureBox
    Friend WithEvents lblnew As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents imgView As System.Windows.Forms.PictureBox
    Friend WithEvents imgExit As System.Windows.Forms.PictureBox
    Friend WithEvents imgEdit As System.Windows.Forms.PictureBox
    Friend WithEvents imgAdd As System.Windows.Forms.PictureBox
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents TxtDealerTagID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite its Txt prefix this is a ComboBox, so its value comes from Text or the selected item
    ''' of Items rather than from a plain text box.
    ''' </summary>
    Friend WithEvents TxtRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboDesiner As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents CboCertificate As System.Windows.Forms.ComboBox
    Friend WithEvents CboSettings As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TxtOrdLine As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    ''' <summary>
    ''' MsfOrder is one of four C1FlexGrid fields in this class, with Msf, MsfTagedShow and
    ''' MsfNonTaged. Their cells are addressed by row and column index, not by a bound DataGridView
    ''' layout like DataProduct.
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
    ''' As a SerialPort, this field must be opened before it can read. Its DataReceived event fires
    ''' on a secondary thread, so a handler that updates controls on this form has to marshal back
    ''' with Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents SKSerialPort As System.IO.Ports.SerialPort
    Friend WithEvents FramePieceChange As System.Windows.Forms.Panel
    Friend WithEvents LBLPROCESS As System.Windows.Forms.Label
    ''' <summary>
    ''' A ProgressBar throws ArgumentOutOfRangeException if Value is set outside Minimum to Maximum.
    ''' Any code that advances it must keep the value in that range.
    ''' </summary>
    Friend WithEvents SKBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents ChkDefaultHUID As System.Windows.Forms.CheckBox
    Friend WithEvents FrameWastage As System.Windows.Forms.GroupBox
    Friend WithEvents CboBranchTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents ChkMultySticker As System.Windows.Forms.CheckBox
    Friend WithEvents TxtStyle As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TxtCertificateNo As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents MsfNonTaged As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Dim at class level makes a field Private. Numeric fields start at zero, Boolean fields at
    ''' False and String fields at Nothing until assigned.
    ''' </summary>
    Dim r As Integer
    Dim IGIChargesSubCode As Integer
    Dim PrintCol As Integer
    Dim Taged As Boolean
    Dim AlpNumericTag As Boolean
    Dim SubProductWiseWastage As Boolean

    Dim DataFind As Boolean
    Dim hCap As Integer
    Dim StrPass As Boolean
    Dim DateValid As Boolean
    Dim b As String
    Dim Flag As String
    Dim StrBranchDataTransfer11 As String
    ''' <summary>
    ''' A single As clause gives all four names the Double type. Public exposes them to code outside
    ''' the form, which can set them before the form is used.
    ''' </summary>
    Public AddCnt, EditCnt, DeleteCnt, ViewCnt As Double
    Public PlusRate As Double
    ''' <summary>
    ''' Private Integer that starts at zero, so it reads as zero until some code assigns another
    ''' value.
    ''' </summary>
    Private EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim CompanyCode As String

    Dim PurCostPRG As String
    Private BooBranch As Boolean
    Private BooPCounter As Boolean
    Private BooProName As Boolean
    Private BooSubProName As Boolean
    Private BooTagtype As Boolean

    'variable of EDIT (E)
    Private EPcS As Double
    ''' <summary>
    ''' Every field in this group is Double and starts at zero, so a total read before assignment is
    ''' zero rather than an error.
    ''' </summary>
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
    ''' <summary>
    ''' ERno is a Long, unlike the Double fields around it, so it holds whole numbers only.
    ''' </summary>
    Private ERno As Long


    'variable to store Costing (p)
    Private PWasPer As Double
    ''' <summary>
    ''' The Was, MC and HM groups each hold four Double fields that share the same Per, Fix, GM and
    ''' Pcs suffixes. Code that handles one group in parallel with the others must keep all four
    ''' suffixes in step.
    ''' </summary>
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

    ''' <summary>
    ''' PurRate, PRate and PPurity are Doubles that start at zero until assigned. Any division by
    ''' one of them would yield Infinity or NaN instead of raising an error.
    ''' </summary>
    Private PurRate As Double
    Private PRate As Double
    Private PPurity As Double


    ''' <summary>
    ''' PRG is a String like PurCostPRG above it. Both stay Nothing until assigned, so string calls
    ''' on them need a prior assignment.
    ''' </summary>
    Private PRG As String
End Class
