' Declares the controls and private form-level fields of FrmContra, and releases the designer's
' component container when the form is disposed; the SQL client import lets fields hold
' SqlTransaction objects.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmContra
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is released only on an explicit dispose, not on the
            ' finalizer path, where disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this call sits in Finally, the base form cleanup still runs if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPettyCash As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents cmdMaster As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents MsfShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label16 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level declares private fields, each starting at its type's default: False, 0 or
    ''' Nothing.
    ''' </summary>
    Dim SkChk As Boolean
    Dim ViewShowTF As Boolean
    Dim DateValid As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon As String
    Dim StrInsert As String
    Dim StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' Both transaction variables declared on this line start as Nothing until assigned.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction

    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim StrCompID As String
    Dim ERefNo As Double

End Class
