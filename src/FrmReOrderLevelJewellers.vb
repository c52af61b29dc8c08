' Declares a Windows Forms window's controls and its instance-level working fields, and disposes
' of its designer component container. The checkboxes, text boxes, checked list, date pickers and
' three FlexGrid grids are declared WithEvents, so Handles clauses elsewhere in the partial class
' can bind to them. The SQL command, transaction and reader fields keep their values between event
' handlers for as long as the form instance lives.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form still releases its window handle and child controls
        ' even if disposing the container throws.
        Try
            ' A false disposing means the call came from the finalizer, where other managed
            ' objects must not be touched. The container is Nothing when no designer component
            ' needed one.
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
    ''' With WithEvents, assigning a new control to one of these fields moves every Handles-bound
    ''' handler onto the new instance.
    ''' </summary>
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSize As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRange As System.Windows.Forms.CheckBox
    Friend WithEvents LstTagType As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtMaxAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSmith As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtMinAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtMaxDWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtMaxDPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMinDWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtMinDpcs As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtMaxWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtMinWt As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents FrameView As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents FrameDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MsfDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkDiamondCt As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These Dim fields are private to the form instance. All its methods share them, so a value
    ''' set in one event remains visible to later events until it is overwritten.
    ''' </summary>
    Dim RangeCode As Double
    Dim cuspurity As Double

    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' A SqlTransaction is tied to the single open SqlConnection that began it. Any command run
    ''' under it must use that same connection.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' Unlike the other working fields, g is Public, so any code holding the form can read or
    ''' change it. Its Short range is -32768 to 32767.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Int16
    Dim SkCon As String

    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim procode As String

    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand

    ''' <summary>
    ''' While this reader is open, its connection cannot run another command unless multiple active
    ''' result sets are enabled.
    ''' </summary>
    Dim rss As SqlDataReader

End Class
