' Windows Forms form class for a sales report with stock that declares its controls and working
' fields, releases the designer's component container on dispose, and calls InitializeComponent
' when constructed.
Imports System.Net.Mail
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True),
            ' not on the finalizer path.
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
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents ChkSalesMan As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkSelPurRate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNilSales As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDate As System.Windows.Forms.CheckBox
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblHelp As System.Windows.Forms.Label

    Dim R As Integer
    Private RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch, BooPCounter, BooProName, BooSubProName, BooTagtype As Boolean
    Dim StrStr As String = ""
    Dim savCode As Double
    Dim mail As New MailMessage()

    ''' <summary>
    ''' Field initializers such as StrStr and mail run before InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
