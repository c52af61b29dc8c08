' Designer-generated half of a Windows Forms form that declares its controls, a few form-level
' working fields, and a Dispose override that releases the designer's component container before
' the base form. Because the controls are WithEvents fields, handlers anywhere in the partial
' class can attach to them with Handles clauses.
#Region " Imports "
Imports ADODB
Imports System.Drawing.Imaging
Imports System.Runtime.Remoting.Channels

#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGeneralSms
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form is still disposed if releasing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and components
            ' stays Nothing when the designer added no container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtFile As System.Windows.Forms.TextBox
    Friend WithEvents CboProject As System.Windows.Forms.ListView
    Friend WithEvents cmdemail As System.Windows.Forms.Button
    Friend WithEvents PanelPrgBar As System.Windows.Forms.Panel
    Friend WithEvents imgfish As System.Windows.Forms.PictureBox
    Friend WithEvents LstAll As System.Windows.Forms.ListView
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Friend WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents TxtSMSmsg As System.Windows.Forms.TextBox
    Friend WithEvents cmdSMS As System.Windows.Forms.Button
    Friend WithEvents TXTEMAIL As System.Windows.Forms.TextBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents LblRecords As System.Windows.Forms.Label
    Friend WithEvents PictWhatsApp As System.Windows.Forms.PictureBox
    Friend WithEvents LstCategory As System.Windows.Forms.ListView
    Friend WithEvents MsfAll As C1.Win.C1FlexGrid.C1FlexGrid

#Region " Variable Declaration "
    Dim mail As Net.Mail.MailMessage
    ''' <summary>
    ''' VB applies the trailing As Double to all five names, so each is a Double starting at 0.
    ''' </summary>
    Dim ad, rowst, edno, liin, cus As Double
    Dim R As Integer
    Dim StrStr As String
#End Region

End Class
