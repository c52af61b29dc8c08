' Declares one part of a Windows form class: its designer container, its input controls and the
' form-level state that the class's other methods share. The controls cover opening, current and
' balance amounts and weights, a rate, party and transfer-party lists, a category list, an
' estimate number, and transaction, from and to dates. Dispose releases the designer container
' before the base form.
Imports System.data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSmithJournal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other methods of this class handle these controls' events with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtBalamount As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurAmount As System.Windows.Forms.TextBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCurRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtEstNos As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbTransferParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker

    Dim r As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' These SqlTransaction fields are shared across the form's methods, and Dispose does not
    ''' release them.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StoneLine As Integer
    Dim Tax, SalesCode, STaxCode, DiaStnSalesCode, DiaStnSTaxCode As Double
    Dim EntMode As Integer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally runs the base Dispose even if disposing components throws, and components is
        ' disposed only when disposing is True.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
