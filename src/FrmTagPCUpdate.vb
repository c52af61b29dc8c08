' Holds the designer-declared controls of a form with two date pickers and their check boxes,
' category, metal and party combo boxes, and two total text boxes, plus a few private fields.
' Dispose frees the component container before letting the base form finish its own disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' Components are released only when disposing is True, and only if a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents ChkLotDate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTagDate As System.Windows.Forms.CheckBox
    Friend WithEvents TxtTotPCSele As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtTotPc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim fields in a class are private, so these values are shared only by this class's partial
    ''' parts.
    ''' </summary>
    Dim Productfilter As String
    Dim ProductfilterD As String
    Dim StrEstimate As String
    Dim R As Integer
    Dim SalesUpDate As Boolean
End Class
