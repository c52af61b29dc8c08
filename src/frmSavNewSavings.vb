' Declares the fields of a designer-generated Windows Forms form: its labels, text boxes, combo
' boxes and grid, plus private working state such as amounts, codes, flags, strings and two SQL
' transactions. Each field starts at its type's default (Nothing, 0 or False) until other code in
' the partial class assigns it.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents lets other parts of this partial class handle the control's events with
    ''' Handles clauses, and lets code in the same assembly reach the control.
    ''' </summary>
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents TxtAdvance As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    ''' <summary>
    ''' The C1FlexGrid is declared without an instance, so it stays Nothing until it is created.
    ''' </summary>
    Friend WithEvents MsfAdvance As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtNominee As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents CboNomineeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TxtMaturityDays As System.Windows.Forms.TextBox
    Friend WithEvents Label243 As System.Windows.Forms.Label
    Friend WithEvents TxtCardDet As System.Windows.Forms.TextBox
    Friend WithEvents CboIntroducerSavNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label89 As System.Windows.Forms.Label

    ''' <summary>
    ''' Public, so code outside the form can set or read this DataRow; it is Nothing until assigned,
    ''' so readers must check it before use.
    ''' </summary>
    Public Row As DataRow
    Private JoinDate As DateTime
    Private CurPrint As Integer
    Private Currow As Integer
    Private startodd As Boolean
    Private SavingsAuto As Boolean
    Private HomePassBook As Boolean
    Private StrTotAmt As Double
    ''' <summary>
    ''' These codes are held as Double values, not integers.
    ''' </summary>
    Private AdvanceCode As Double
    Private AdvanceAdjtChitCode As Double
    Private StrTotWt As Double
    Private UndertakingForm As Boolean
    Private MaturityDateValid As Boolean
    Private RestrictInterest As Boolean
    Private savCode As Double
    Private Passbookprint As Boolean
    Private SavingsSave As Boolean
    Private PhotoPrint As Boolean
    Private PictSavname As String
    Private FixedScheme As String
    Private PrnCumAmounts As Double
    Private StrSavNo As String
    Private PictSet As String
    Private hCap As Integer
    Private R As Integer
    Private MobileNo As String
    Private CustomerName As String
    Private Salutation As String
    Private StrUpdate As String
    Private tcuscode As Double
    Private EAmount As Double
    Private GiftAmount As Double
    Private GiftAcCode As Double
    Private SavCGSTRecCode As Double
    Private SavCGSTPayCode As Double
    Private SavGSTPercentage As Double
    Private SavSGSTRecCode As Double
    Private SavSGSTPayCode As Double
    Private SavIGSTRecCode As Double
    Private SavIGSTPayCode As Double
    Private StrPass As Boolean
    Private EntMode As Integer
    Private SkChk As Boolean
    Private DefaultWt As Double
    Private StrColumn As String
    Private StrInsert As String
    ''' <summary>
    ''' Both SqlTransaction fields are Nothing until a transaction is begun on a connection, and a
    ''' begun transaction must end in Commit or Rollback.
    ''' </summary>
    Private TRANS As SqlTransaction
    Private MAINS As SqlTransaction
    Private SchemeYear As String
    Private SchemeWC As String
    Private SchemeMetal As String
    Private cond As Integer
    Private Printformats As Integer
    Public g As Short
    Private CUSNO As Short
    Private SkCon As String
    Private PStrInsert As String
    Private PStrColumn As String
    Private edno As Double
    Private cuscode As Double
    Private Ecuscode As Double
    Private b As String
    Private PrintCount As Integer

    ''' <summary>
    ''' This video capture device type comes from the AForge DirectShow library and sits beside a
    ''' Bitmap field; both start as Nothing.
    ''' </summary>
    Private Camera As AForge.Video.DirectShow.VideoCaptureDevice
    Private bmp As Bitmap

End Class
