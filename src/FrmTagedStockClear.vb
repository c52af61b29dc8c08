' Sizes and places a Windows Forms screen that filters stock by branch, product, metal, age and
' tag, using grids and list views declared here. Each time the form is activated, it takes its
' size from MainForm, pins itself to the top-left corner, turns on form-level key handling and
' then calls VisibleSep.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers with Handles clauses attach to these controls; Friend limits access
    ''' to the assembly.
    ''' </summary>
    Friend WithEvents ChkDesigner As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents FrameHUID As System.Windows.Forms.Panel
    Friend WithEvents RadioWOHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUIDAll As System.Windows.Forms.RadioButton
    Friend WithEvents TxtTagID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkProductWiseSummary As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioStockDate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPlusDate As System.Windows.Forms.RadioButton
    Friend WithEvents CboAge As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtAge As System.Windows.Forms.TextBox
    Friend WithEvents CboOrderNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the Cbo prefix, CboBranch and CboIBranch are ListView controls, not combo boxes, so
    ''' they expose items and selections rather than a text value.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents CboIBranch As System.Windows.Forms.ListView
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents MsfExDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblOperator As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents Tbl1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' CmdView and CmdExit are Public, unlike the other controls, so code outside the assembly can
    ''' reach them.
    ''' </summary>
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Tbl2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents LstProductGroup As System.Windows.Forms.ListView
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents LstMetal As System.Windows.Forms.ListView
    Friend WithEvents LstSubProName As System.Windows.Forms.ListView
    Friend WithEvents LstProName As System.Windows.Forms.ListView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label

    ''' <summary>
    ''' Activated fires whenever the form regains focus, not only on first display, so any size or
    ''' position the user sets is reset on each return to the form.
    ''' </summary>
    Private Sub FrmTagedStockClear_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' The size is taken from MainForm at that moment, for example a 1024 by 768 MainForm gives
        ' 1004 by 683.
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85

        ' In Normal state the form shows at the bounds set here; when maximized or minimized these
        ' bounds are not what the user sees.
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        ' With KeyPreview on, the form's key events run before the focused control's.
        Me.KeyPreview = True
        Call VisibleSep()
    End Sub

End Class
