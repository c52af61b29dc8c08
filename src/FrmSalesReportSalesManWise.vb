' Designer half of a report form, holding its check box, date picker and label controls plus
' form-level working fields; the constructor runs InitializeComponent, and Dispose releases the
' component container before the base form.
Imports System.Drawing.Image
Imports System.Drawing.Printing
Imports System.Object
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Threading
Imports System.Net.Mail
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalesReportSalesManWise
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bound with Handles clauses follow whichever control instance is
    ''' assigned to these fields.
    ''' </summary>
    Friend WithEvents ChkWithNilSales As System.Windows.Forms.CheckBox
    Friend WithEvents DtpStock As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkSelPurRate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNilSales As System.Windows.Forms.CheckBox

    Dim R, RowSet As Integer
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
    ''' <summary>
    ''' Each form instance creates its own MailMessage when it is constructed.
    ''' </summary>
    Dim mail As New MailMessage

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' On the finalizer path (disposing False), managed components are left alone, and a
            ' Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
