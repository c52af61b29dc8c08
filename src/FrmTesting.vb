' Designer-side part of a Windows Forms form: it releases its component container when disposed,
' declares one C1FlexGrid control, and holds private fields that no code here reads or writes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only when disposing is True; components stays Nothing if
            ' the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form still releases its resources even if disposing
            ' the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this grid's events.
    ''' </summary>
    Friend WithEvents MsfPureOld As C1.Win.C1FlexGrid.C1FlexGrid

#Region "Declaration"
    ''' <summary>
    ''' Dim at class level makes each of these fields Private.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim ViewShowTF As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim PrintName As String
    Dim MetalCode As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    ''' <summary>
    ''' In Visual Basic all four names in this statement take the trailing As Double.
    ''' </summary>
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean

#End Region

End Class
