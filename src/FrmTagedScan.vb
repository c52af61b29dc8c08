' Partial Windows Forms class that holds a screen's control fields, its form-level state and its
' disposal. The controls are declared WithEvents so that handlers in the class can attach to them
' with Handles clauses. The Dim fields hold flags, counters, strings and Double values kept per
' form instance. Dispose frees the designer's component container and then hands off to the base
' Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields can be reached from other code in the same assembly, and assigning
    ''' a new control to one rewires any Handles-bound handlers to that control.
    ''' </summary>
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents TxtPictName As System.Windows.Forms.TextBox
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents lbldelete As System.Windows.Forms.Label
    Friend WithEvents imgSave As System.Windows.Forms.PictureBox
    Friend WithEvents lbledit As System.Windows.Forms.Label
    Friend WithEvents imgDelete As System.Windows.Forms.PictureBox
    Friend WithEvents lblnew As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents imgView As System.Windows.Forms.PictureBox
    Friend WithEvents imgExit As System.Windows.Forms.PictureBox
    Friend WithEvents imgEdit As System.Windows.Forms.PictureBox
    Friend WithEvents imgAdd As System.Windows.Forms.PictureBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents MSF As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CboProductGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ChkBranch As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level makes these fields Private, and each starts at False, 0 or Nothing until
    ''' the code sets it.
    ''' </summary>
    Dim DataFind As Boolean
    Dim RowSet As Integer
    Dim r As Integer
    Dim Taged As Boolean
    Dim hCap As Integer
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

    ''' <summary>
    ''' These Doubles start at 0 for each instance, so any totals built from them begin at zero on
    ''' every new form.
    ''' </summary>
    Dim EPcS As Double
    Dim ETotDiaPcs As Double
    Dim ETotStPcs As Double
    Dim EGrsWt As Double
    Dim ENetWt As Double
    Dim ERateId As Double
    Dim ETotStWtCt As Double
    Dim ETotDiaWtCt As Double
    Dim ETotStWtGm As Double
    Dim ETotDiaWtGm As Double
    Dim ETotStWtTot As Double
    Dim ETotDiaWtTot As Double
    Dim ETotStWt As Double
    Dim ETotStAmt As Double
    Dim ETotDiaWt As Double
    Dim ETotDiaAmt As Double

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not from
            ' the finalizer path, and only when the container was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
