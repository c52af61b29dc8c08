' Declares the controls and the private state of the frmTagSplit form, one part of a partial
' class, so that every member of the class can reach them. The controls are Friend WithEvents
' fields, including two C1FlexGrid grids and several combo boxes and text boxes. Dispose releases
' the designer's components container before the base Form cleans up. The other fields are flags,
' strings and Double totals with no initial values, so each one starts at False, Nothing or zero
' until code in the class assigns it.
Imports System
Imports System.Environment
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports C1.Win.C1BarCode
Imports MANTRA.MFS100

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form dispose still runs if disposing the component
        ' container throws, so the window handle and the child controls are still released.
        Try
            ' Components are freed only when Dispose is called explicitly (disposing is True). On
            ' the finalizer path, other managed objects may already be gone. The field stays
            ' Nothing when the designer created no non-visual components.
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
    ''' WithEvents lets handlers in this class bind to these controls through Handles clauses.
    ''' Friend scope also lets other code in the same assembly read them.
    ''' </summary>
    Friend WithEvents ChkMultyTag As System.Windows.Forms.CheckBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents CboLot As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboPRG As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblRno As System.Windows.Forms.Label
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboStProcode As System.Windows.Forms.ComboBox
    Friend WithEvents CboPCW As System.Windows.Forms.ComboBox
    Friend WithEvents TxtStPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPlusWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtLotWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurCost1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtGm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtGm As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrintFormat As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' MsfSplitStone and MsfSplitWeight are ComponentOne C1FlexGrid grids rather than standard
    ''' WinForms grids, so any change to them must use the C1 row and cell API.
    ''' </summary>
    Friend WithEvents MsfSplitStone As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents MsfSplitWeight As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TxtSplitTagID As System.Windows.Forms.TextBox

    ''''''For Tagging ''''''''''''''''''''

    Private IGIChargesSubCode As Integer
    ''' <summary>
    ''' These flags start as False, and the strings below start as Nothing, until a member of the
    ''' class assigns them. Nothing here gives them an initial value.
    ''' </summary>
    Private Taged As Boolean
    Private AlpNumericTag As Boolean

    Private DataFind As Boolean
    Private StoneAdd As Boolean
    Private Saved As Boolean
    Private hCap As Integer
    Private StrPass As Boolean
    Private DateValid As Boolean
    Private b As String
    Private Flag As String
    Private StrBranchDataTransfer11 As String
    Private SavNos As String
    Private SavNosS As String


    ''' <summary>
    ''' SplitNetWt and SplitLessWt are Public, unlike the other state fields, so code outside the
    ''' form can read or set them. Both start at zero.
    ''' </summary>
    Public SplitNetWt As Double
    Public SplitLessWt As Double
    Private EntMode As Integer
    Private SkCon As String
    ''' <summary>
    ''' In a VB declaration with several names, the trailing As clause applies to every name, so all
    ''' four are Strings. The same holds for the Boolean and Double lines that follow.
    ''' </summary>
    Private StrColumn, StrInsert, CompanyCode, PurCostPRG As String
    Private BooBranch As Boolean
    Private BooPCounter As Boolean
    Private BooProName, BooSubProName, BooTagtype As Boolean
    Private EPcS, ETotDiaPcs, ETotStPcs As Double
    Private EGrsWt, ENetWt, ERateId As Double
    Private ETotStWtCt, ETotDiaWtCt As Double

    Private ETotStWtGm, ETotDiaWtGm As Double
    Private ETotStWtTot, ETotDiaWtTot As Double

    Private ETotStWt, ETotStAmt, ETotDiaWt, ETotDiaAmt As Double
    ''' <summary>
    ''' ERno is a Long, unlike the Double values around it, so it holds only whole numbers and
    ''' starts at 0.
    ''' </summary>
    Private ERno As Long

End Class
