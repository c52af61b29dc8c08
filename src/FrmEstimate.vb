' Declares the designer-managed half of the partial form FrmEstimate. The controls placed on the
' form are exposed as Friend WithEvents fields, and a block of private fields holds the state that
' the form's event handlers share. The controls include labels, text boxes, radio buttons,
' buttons, a tab control with three pages, C1FlexGrid grids, list views, a data grid view, combo
' boxes, a picture box and a timer. Data readers, SQL commands and two SQL transactions are kept
' in fields, so they outlive the handler that creates them. As a result, one handler can leave a
' transaction pending or a reader open, and a later handler must finish or close it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses in FrmEstimate bind to these controls. Assigning a
    ''' new control to one of these fields moves its handlers to the new control and detaches them
    ''' from the old one.
    ''' </summary>
    Friend WithEvents FirstFrame As System.Windows.Forms.Panel
    ''' <summary>
    ''' Friend makes these labels reachable from any code in the same assembly, not only from
    ''' FrmEstimate. Another form can therefore read or change their Text directly.
    ''' </summary>
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtPanNo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextChanged is raised whenever code assigns Text, as well as when the user types. A handler
    ''' that writes into another box can therefore set off that box's TextChanged handler in turn.
    ''' </summary>
    Friend WithEvents TxtSilverRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtGoldRate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text is always a String. CDbl on text that is not a number throws InvalidCastException,
    ''' while Val reads only the leading number and returns 0 when there is none. For example,
    ''' Val("12.5kg") gives 12.5 and Val("kg") gives 0.
    ''' </summary>
    Friend WithEvents TxtPayAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstChitAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtSavClosingNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstPNetAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstPDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstPAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstSNetAmount As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TxtEstDiscount, TxtDisc and TxtDiscount are three separate boxes. Code that means one of
    ''' them must name that one exactly.
    ''' </summary>
    Friend WithEvents TxtEstDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstSRAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstSAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndex is -1 while nothing is selected. Reading Items(SelectedIndex) at that point
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents LstAddress As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Setting Visible to False on a TabPage does not hide its tab header. A page is taken off the
    ''' strip only by removing it from TabPages, and it keeps its child controls while removed.
    ''' </summary>
    Friend WithEvents TabEstimate As System.Windows.Forms.TabControl
    Friend WithEvents TabSA As System.Windows.Forms.TabPage
    ''' <summary>
    ''' These ten sale total boxes are matched one for one by the ten boxes with the SR suffix
    ''' further down. A change to how one set is filled usually has a counterpart in the other set.
    ''' </summary>
    Friend WithEvents TxtTSalTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalDisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalAmtWODisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtTPartlySalWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalPcs As System.Windows.Forms.TextBox
    Friend WithEvents TabPU As System.Windows.Forms.TabPage
    Friend WithEvents TabSR As System.Windows.Forms.TabPage
    Friend WithEvents TxtNames As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstFrom As System.Windows.Forms.TextBox
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With AutoCheck left on, radio buttons in the same container clear each other automatically.
    ''' CheckedChanged fires on both the button being cleared and the one being set, so a handler
    ''' should test Checked before acting.
    ''' </summary>
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' A button whose Enabled is False raises no Click from the mouse or keyboard. Disabling it is
    ''' therefore one way to stop a second save while the first is still running.
    ''' </summary>
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdReSet As System.Windows.Forms.Button
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a Tick handler may update controls
    ''' directly. A slow handler freezes the screen, and the timer does not tick again until that
    ''' handler returns.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CheckedChanged also fires when code sets Checked. Restoring a saved value into this box
    ''' therefore runs the same handler a user click would.
    ''' </summary>
    Friend WithEvents ChkPartlySal As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtPartlyWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtSalStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtMethod As System.Windows.Forms.TextBox
    Friend WithEvents TxtHM As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtSalAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSAmt As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPDisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtTPurAmtWODisc As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurPcs As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Rows.Count in a C1FlexGrid includes the fixed header rows. Loops over data rows must
    ''' therefore start at Rows.Fixed rather than at 0.
    ''' </summary>
    Friend WithEvents MsfPU As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalTotalSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalTaxSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalAmtSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalDiscSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalAmtWODiscSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTPartlySalWtSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalNetWtSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalStWtSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalGrsWtSR As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalPcsSR As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This grid follows the same fixed-row rule as MsfPU. A data row at index Rows.Fixed is the
    ''' first row that holds data, not a header.
    ''' </summary>
    Friend WithEvents MsfSR As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PanelEstimate As System.Windows.Forms.Panel
    Friend WithEvents TxtHMValCheck As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCValCheck As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasValCheck As System.Windows.Forms.TextBox
    Friend WithEvents cusflx As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' This is a GroupBox despite its Panel prefix. GroupBox derives from Control rather than
    ''' ScrollableControl, so it has no AutoScroll, and children placed beyond its edges are
    ''' clipped.
    ''' </summary>
    Friend WithEvents PanelOrder As System.Windows.Forms.GroupBox
    Friend WithEvents Label163 As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents Label162 As System.Windows.Forms.Label
    Friend WithEvents Label161 As System.Windows.Forms.Label
    Friend WithEvents Label160 As System.Windows.Forms.Label
    Friend WithEvents Label159 As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndexChanged fires when code sets SelectedIndex or SelectedItem, as well as on user
    ''' choice. Filling or resetting the list from code can therefore run its handler.
    ''' </summary>
    Friend WithEvents CboStSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label158 As System.Windows.Forms.Label
    Friend WithEvents CboTransactionType As System.Windows.Forms.ComboBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPurity As System.Windows.Forms.TextBox
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' In a ListView, SubItems(0) is the item's own Text. The first extra column is SubItems(1), so
    ''' the column index and the subitem index match only when column 0 is counted.
    ''' </summary>
    Friend WithEvents LstSt As System.Windows.Forms.ListView
    Friend WithEvents CboSettings As System.Windows.Forms.ComboBox
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents CboMC As System.Windows.Forms.ComboBox
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TxtEstTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label164 As System.Windows.Forms.Label
    ''' <summary>
    ''' An Image loaded with Image.FromFile keeps its file locked until that Image is disposed.
    ''' Replacing Image without disposing the old one leaves the previous file locked.
    ''' </summary>
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TxtPurAmtWODiaSt As System.Windows.Forms.TextBox
    Friend WithEvents Label157 As System.Windows.Forms.Label
    Friend WithEvents TxtSalAmtWODiaSt As System.Windows.Forms.TextBox
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaWtGm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtGm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents TxtPurDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents TxtPurStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents TxtPurStWt As System.Windows.Forms.TextBox
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox53 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox55 As System.Windows.Forms.TextBox
    Friend WithEvents TxtOtherAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TextBox56 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtTotStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    ''' <summary>
    ''' LstStone, ListView1 and LstSt are three separate ListView controls. Filling one has no
    ''' effect on the others.
    ''' </summary>
    Friend WithEvents LstStone As System.Windows.Forms.ListView
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents CboStSubcode As System.Windows.Forms.ComboBox
    Friend WithEvents TxtStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtStRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CboPCW As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CboStProcode As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox59 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox64 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox65 As System.Windows.Forms.TextBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtSilverBullion As System.Windows.Forms.TextBox
    Friend WithEvents TxtGoldBullion As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents TxtSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChitTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    ''' <summary>
    ''' A C1FlexGrid repaints after every cell change while Redraw is True. Setting Redraw to False
    ''' while many cells are filled, then back to True, avoids a repaint for each cell.
    ''' </summary>
    Friend WithEvents MsfChitWas As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfChit As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtChitCard As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents TxtChitDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label219 As System.Windows.Forms.Label
    ''' <summary>
    ''' With AllowUserToAddRows on, which is the default, the blank entry row at the bottom is
    ''' counted in Rows.Count and has IsNewRow set to True. Loops that read values must skip it.
    ''' </summary>
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents LstCollection As System.Windows.Forms.ListView
    Friend WithEvents MsfTagID As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' TxtDiscount is distinct from TxtDisc and TxtEstDiscount, which are declared above.
    ''' </summary>
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Dim at class level declares Private fields. Until they are set, numbers read 0, Booleans
    ''' read False, and String and object fields read Nothing.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' Integer arithmetic that goes past 2,147,483,647 throws OverflowException, unless integer
    ''' overflow checks are turned off for the project.
    ''' </summary>
    Dim IntLineSet As Integer
    Dim StrTable As String
    Dim StrMakerCode As String
    ''' <summary>
    ''' Both are Double despite the Str prefix. Double holds whole numbers exactly only up to 2^53
    ''' (9,007,199,254,740,992), and its default ToString switches to exponent form from 1E+15
    ''' upward.
    ''' </summary>
    Dim StrRefNo As Double
    Dim StrBillNo As Double
    ''' <summary>
    ''' StrBillType and the BillType field declared lower down are separate Strings. Setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Dim StrBillType As String
    Dim StrYearControl As String
    ''' <summary>
    ''' An unassigned DateTime field holds DateTime.MinValue, not Nothing, so comparing it with =
    ''' Nothing tests for that minimum value.
    ''' </summary>
    Dim StrBillDate As System.DateTime
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    ''' <summary>
    ''' These codes are Double. CInt rounds halves to even, so CInt(2.5) gives 2 and CInt(3.5) gives
    ''' 4, and a fractional code does not survive conversion to Integer unchanged.
    ''' </summary>
    Dim SalManCod As Double
    Dim SalManCusCod As Double
    Dim CRSalManCod As Double
    Dim CRSalManCusCod As Double
    Dim WholeSale3 As Double
    ''' <summary>
    ''' In VB.NET a single As clause types every name before it, so all four are Double. The same
    ''' holds for the PMC and PHM groups below and for Wastage, HM and Mc further down.
    ''' </summary>
    Dim PWasPer, PWasGm, PWasFix, PWasPcs As Double
    Dim PMCPer, PMCGm, PMCFix, PMCPcs As Double
    Dim PHMPer, PHMGm, PHMFix, PHMPcs As Double
    ''' <summary>
    ''' PPurity, Purity and cuspurity are three independent Doubles. Each must be set on its own
    ''' path before it is read.
    ''' </summary>
    Dim PPurity As Double
    ''' <summary>
    ''' Dividing a Double by zero does not throw. For example, 5 / 0.0 gives Infinity and 0 / 0.0
    ''' gives NaN, and either one then spreads through any later arithmetic.
    ''' </summary>
    Dim PRate As Double
    Dim ViewShowTF As Boolean
    ''' <summary>
    ''' This is a Boolean despite its prefix, so it only ever holds True or False.
    ''' </summary>
    Dim StrRateMode As Boolean
    Dim DateValid As Boolean
    Dim OrderRate As Double
    Dim StockDays As Double
    Dim OrdStoneLine As Integer
    ''' <summary>
    ''' CounterCode is an Integer while most other codes here are Double. Assigning a Double code to
    ''' it rounds the value and can throw OverflowException when the value is out of range.
    ''' </summary>
    Dim CounterCode As Integer
    Dim CurViewRow As Integer
    ''' <summary>
    ''' Because the due date is held as text, comparing two values with &lt; orders them by
    ''' characters, not by date. For example, "9" sorts after "10".
    ''' </summary>
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim OrderNo As String
    Dim StrEstimate As String
    Dim b As String
    Dim MetalCode As String
    Dim Certificate As String
    Dim BillType As String
    Dim PurCostPRG As String
    Dim App_Journal_No As String
    ''' <summary>
    ''' MetalCode and Metal_code are separate fields of different types. VB names ignore case but
    ''' not underscores, so only the underscore keeps them apart, and renaming either without it
    ''' would clash.
    ''' </summary>
    Dim Metal_code As Integer
    Dim StockTypeCode As Integer
    Dim ProCode As Integer
    Dim StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim DiscFlag As String
    Dim Purity As Double
    ''' <summary>
    ''' Amounts held as Double are binary fractions, so 0.1 + 0.2 gives 0.30000000000000004. Totals
    ''' that are compared or stored need rounding to two decimals first.
    ''' </summary>
    Dim DiscVal As Double
    ''' <summary>
    ''' A SqlDataReader kept in a field stays open until it is closed. While it is open, any other
    ''' command on the same connection throws InvalidOperationException unless
    ''' MultipleActiveResultSets is enabled.
    ''' </summary>
    Dim RsCategory As SqlClient.SqlDataReader
    ''' <summary>
    ''' Tax and STax are separate Doubles, as are SalesCode and STaxCode below and their DiaStn
    ''' counterparts.
    ''' </summary>
    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double
    ''' <summary>
    ''' CategoryCode and SCategoryCode are separate Strings.
    ''' </summary>
    Dim CategoryCode As String
    Dim Wastage, HM, Mc As Double
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' StrColumn and StrInsert have twins, PStrColumn and PStrInsert, declared further down. Each
    ''' pair is built and read on its own.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' A SqlConnection supports one local transaction at a time, so if both fields hold live
    ''' transactions they must be on different connections. Every command run on a connection with a
    ''' pending transaction must have its Transaction property set to that transaction, or executing
    ''' it throws InvalidOperationException.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Public g As Short
    ''' <summary>
    ''' Short tops out at 32767. Converting a larger value into it throws OverflowException instead
    ''' of wrapping round.
    ''' </summary>
    Dim CUSNO As Short
    ''' <summary>
    ''' SkCon is a String and SkChk is a Boolean. Despite the shared prefix, they hold unrelated
    ''' kinds of value.
    ''' </summary>
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' cuscode and Ecuscode are separate Doubles. Code that copies one into the other must do so
    ''' explicitly.
    ''' </summary>
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    ''' <summary>
    ''' chk and SkChk are separate flags. Setting one does not change the other.
    ''' </summary>
    Dim chk As Boolean
    ''' <summary>
    ''' Both hold SqlCommand objects, not text, whatever the prefix says.
    ''' </summary>
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand
    ''' <summary>
    ''' A SqlDataReader is positioned before its first row. Read must return True before any column
    ''' is read, and it returns False once the rows run out.
    ''' </summary>
    Dim rss As SqlClient.SqlDataReader
    ''' <summary>
    ''' addressShow and ViewAddress are independent Booleans. Each one starts False until some
    ''' handler sets it.
    ''' </summary>
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean

End Class
