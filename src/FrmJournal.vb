' Declares the form's controls as WithEvents fields, so handlers elsewhere in the class can attach
' to them with Handles clauses. It also declares private state fields for the form and overrides
' Dispose to release the component container before the base form's own cleanup.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two date fields are masked text boxes rather than date pickers, so their text can hold a
    ''' value that is not yet a valid date.
    ''' </summary>
    Friend WithEvents DtpChqDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents DtpDueDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents CboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBCrDr As System.Windows.Forms.TextBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtOtherRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TxtCrDr As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these fields Private. Each starts at its type's default: 0, False,
    ''' or Nothing for strings and transactions.
    ''' </summary>
    Dim r As Integer
    Dim SkChk As Boolean
    Dim ViewShowTF As Boolean
    Dim OTPPass As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon As String
    Dim StrInsert As String
    Dim StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim App_Journal_No As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    'For Edit Mode Purpuse
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim StrCompID As String
    Dim ERefNo As Double
    Dim DateValid As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is only disposed on an explicit Dispose call, not from the finalizer.
            ' The Nothing check covers a form whose designer code never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
