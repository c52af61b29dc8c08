' Declares the controls of a Windows Forms stock outward report screen and handles its window
' lifecycle. The controls include filter combo boxes, weight and rate text boxes, option radio
' buttons and a check box, print documents and dialogs, and several grids. Each activation forces
' the window to 1024 by 768 pixels and turns on key preview. The exit button and the closed event
' both make MainForm.Picture1 visible and call MainForm.ViewSet, but only closing resets
' VFrmStockOutWardReport, since exiting merely minimizes the form.
Option Strict Off
Option Explicit On

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Math
Imports System.Object
Imports System.Drawing.Printing
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers in this class can bind to their events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents CboTransport As System.Windows.Forms.ComboBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents DtpLRDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtLRNO As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CboStockGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CboProductGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioBill As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSubProduct As System.Windows.Forms.RadioButton
    Friend WithEvents RadioProduct As System.Windows.Forms.RadioButton
    Friend WithEvents ChkSpecial As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Five separate PrintDocument fields; each raises its own events, so a handler bound to one
    ''' does not run when another prints.
    ''' </summary>
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKSalPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrint2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PhotoPictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents MsfP As System.Windows.Forms.DataGridView
    Friend WithEvents MsfS As System.Windows.Forms.DataGridView
    Friend WithEvents MsfC As System.Windows.Forms.DataGridView
    Friend WithEvents DataSalView As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' MsfSales is a C1FlexGrid from the C1.Win.C1FlexGrid library, while the other grids are
    ''' standard DataGridView controls.
    ''' </summary>
    Friend WithEvents MsfSales As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Activated fires every time the form regains focus, not just on first show, so any resize the
    ''' user makes is undone whenever they return to this window.
    ''' </summary>
    Private Sub FrmStockOutWardReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024 : Me.Height = 768
        ' KeyPreview lets form-level key handlers see keystrokes before the focused control does.
        Me.KeyPreview = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimizing keeps the form instance and its entered values alive, and FormClosed does not
        ' fire, so VFrmStockOutWardReport keeps its current value.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStockOutWardReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ' Only this path sets the flag back to False; the exit button leaves it untouched.
        VFrmStockOutWardReport = False
        MainForm.ViewSet()
    End Sub


End Class
