' Declares the designer half of a Windows Forms form: its text boxes, combo boxes, labels,
' buttons, a ListView, a DataGridView, two C1FlexGrid grids, a save-file dialog, a timer and a
' serial port, each held in a Friend WithEvents field. It also declares private form-level state
' of Integer, Boolean, String, Double and Long types. No logic runs here. The fields start as
' Nothing or at their type defaults until other code creates or assigns them, and the components
' container is left unassigned.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because each control field is WithEvents, any Handles clause in the partial class attaches
    ''' to whatever instance the field currently holds. Assigning a new control to a field moves
    ''' those handlers to the new instance, and setting the field to Nothing detaches them. Friend
    ''' access lets any code in the same assembly reach the controls.
    ''' </summary>
    Friend WithEvents TxtStRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStPcs As System.Windows.Forms.TextBox
    Friend WithEvents CboPCW As System.Windows.Forms.ComboBox
    Friend WithEvents CboStProcode As System.Windows.Forms.ComboBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents lblRno As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CboPRG As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdLot As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxtBalWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtLotPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtPlusPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' DataProduct is a standard DataGridView, while MsfTransfer and MsfTransferStone below are
    ''' ComponentOne C1FlexGrid grids, so the grids on this form expose two different APIs.
    ''' </summary>
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' SkTimer is the Windows Forms Timer, so its Tick handlers run on the UI thread and may update
    ''' the controls directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Any DataReceived handler on SKSerialPort runs on a thread-pool thread rather than the UI
    ''' thread. It must marshal through Invoke or BeginInvoke before touching any control declared
    ''' here.
    ''' </summary>
    Friend WithEvents SKSerialPort As System.IO.Ports.SerialPort
    ''' <summary>
    ''' MsfTransfer and MsfTransferStone (at 79) are separate grids of the same type and share no
    ''' state by declaration.
    ''' </summary>
    Friend WithEvents MsfTransfer As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSubProductTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents MsfTransferStone As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TxtGrsWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtRateIDTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcsTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtRnoTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetailsToe As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Class-level Dim fields are Private to the form. Until assigned, they read as 0 for Integer,
    ''' False for Boolean and Nothing for String. For example, EntMode is 0 and Taged is False when
    ''' the form first loads.
    ''' </summary>
    Dim IGIChargesSubCode As Integer
    Dim Taged As Boolean
    Dim AlpNumericTag As Boolean
    Dim DataFind As Boolean
    Dim hCap As Integer
    Dim StrPass As Boolean
    Dim DateValid As Boolean
    Dim TagExist As Boolean
    Dim b As String
    Dim Flag As String
    Dim StrBranchDataTransfer11 As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String

    ''' <summary>
    ''' These String and Boolean fields have no initializers. Code that reads CompanyCode or
    ''' PurCostPRG before assigning them gets Nothing, so string members called on them would throw.
    ''' </summary>
    Dim CompanyCode As String
    Dim PurCostPRG As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

    'EDIT VARIABLE
    Dim EPcS, ETotDiaPcs, ETotStPcs, EGrsWt, ENetWt, ERateId, ETotStWtCt, ETotDiaWtCt, ETotStWtGm, ETotDiaWtGm As Double
    ''' <summary>
    ''' Like the Double fields on the line above, these start at 0, so sums or comparisons made
    ''' before assignment use zero rather than failing.
    ''' </summary>
    Dim ETotStWtTot, ETotDiaWtTot, ETotStWt, ETotStAmt, ETotDiaWt, ETotDiaAmt As Double
    ''' <summary>
    ''' ERno is Long rather than Integer, so it holds values above Integer.MaxValue (2,147,483,647).
    ''' It starts at 0.
    ''' </summary>
    Dim ERno As Long
End Class
