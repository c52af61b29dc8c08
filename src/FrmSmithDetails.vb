' Designer half of a Windows Forms form that declares its controls and a few private state fields.
' The controls include text boxes paired by Amt and Wt suffixes, two date pickers, a C1FlexGrid,
' list views, combo boxes and check boxes. Dispose releases the designer's component container and
' then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSmithDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if releasing the components throws, so the
        ' form's own window handle and controls are still freed.
        Try
            ' disposing is False when the call comes from the finalizer, where other managed
            ' objects may already be finalized, so components are released only on an explicit
            ' Dispose. The Nothing check covers a form whose designer never created a container.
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
    ''' WithEvents lets Handles clauses in the class attach event handlers to these controls. Friend
    ''' makes them reachable from other code in the same assembly, and each one stays Nothing until
    ''' an instance is assigned.
    ''' </summary>
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its Cbo prefix this field is a ListView, not a ComboBox, so any code using it must
    ''' go through ListView members such as Items and SelectedItems.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbLedger As System.Windows.Forms.ComboBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents ChkSettle As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeight As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents chkNil As System.Windows.Forms.CheckBox
    Friend WithEvents ChkWOReconsilation As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCIBAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCRBAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCIBWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCRBWt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtCurRAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurIAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCurIWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurRWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCIAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalIAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpIAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCRAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalRAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtOpIwt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalIWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCIWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpRAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalRWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCRWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpRWt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LblShow As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' A Dim at class level declares a Private field. Integers start at 0, Booleans at False and
    ''' Strings at Nothing until something assigns them.
    ''' </summary>
    Dim r As Integer
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Private SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean
    ''' <summary>
    ''' Each name on this line has its own As Boolean clause, so all four are separate Private
    ''' fields that start as False.
    ''' </summary>
    Dim SavingsAllow As Boolean, LoanAllow As Boolean, DepositAllow As Boolean, FinanceAllow As Boolean
End Class
