' Declares the designer-side half of the form: its controls as WithEvents fields, a set of
' form-level variables, and a Dispose override that releases the designer's component container
' before the base form tears itself down. Every variable declared here lives as long as the form
' instance.
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Math
Imports System.Management
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base form's own cleanup runs even if releasing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left untouched; the Nothing check keeps a form without a container from failing
            ' here.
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
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and Friend
    ''' exposes them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents TxtTagWt As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtTagQty As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioBarNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBarYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtNonTagWt As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtNonTagQty As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtOldWt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtOldQty As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents MsfNonTagProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSaNonTaged As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranchS As System.Windows.Forms.ComboBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents CboPaSubName As System.Windows.Forms.ComboBox
    Friend WithEvents MsfPaProduct As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    ''' <summary>
    ''' Public, unlike its neighbours, so code outside the form can read or set it.
    ''' </summary>
    Public ViewShowTF As Boolean
    Public RetformID As String
    Dim PrintName As String
    Dim MetalCode As String
    ''' <summary>
    ''' One As clause applies to every name in the list, so all three are Integer; the same holds
    ''' for each grouped declaration below.
    ''' </summary>
    Dim LineCount, Currow, PagNo As Integer
    Dim tcuscode, cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim SchemeYear, SchemeWC As String
    Dim cond As Integer
    ''' <summary>
    ''' Short holds only -32768 to 32767.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert, PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double
    Dim b As String
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean
    Dim TagedViewTF As Boolean
End Class
