' Builds a grid of table pairs, each row naming a source and a target server, database and table,
' and then fills in a live row count for every source table. One click handler does both stages.
' It first calls FillTable once per table, carrying a database suffix, a group tag and an optional
' row condition in locals from call to call. It then walks the grid and runs one count query per
' row. Listing must finish first, since counting reads only the grid's columns 1 to 3, and which
' tables appear also depends on compcode and TRANDB, read from outside this method.
Imports System.Data.SqlClient
Partial Public Class FrmDatabaseTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists every table to transfer as grid rows through FillTable, in three database groups: the
    ''' main database first, then the transaction database and its backup. It then fills the source
    ''' "Count" column with a live row count for each listed table. Everything runs on the UI
    ''' thread, so the form stays busy until the closing message appears.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

FromDatabase1:
        Dim FromDataBaseStr As String = ""

GetFromTable:
        Dim TableName As String
        ' k selects the pass over the transaction table list, 1 for the transaction database and 2
        ' for its backup. j walks the grid rows in the count loop. The two loops run one after the
        ' other, never nested, so neither counter disturbs the other.
        Dim i As Integer, j As Integer, k As Integer
        Dim Sql As String = ""
        TableName = ""
        ' TableName and TblCode become FillTable's fifth and sixth arguments, and every block
        ' overwrites both before its call. A block that set only one of them would pass the
        ' previous table's value for the other instead of failing.
        Dim DbName As String, TblCode As String = ""
        Dim DbName2 As String, DbName3 As String
        DbName3 = ""
        DbName = ""
        ' RS holds one SqlDataReader at a time. It is assigned only inside the count loop and
        ' closed before that loop moves on, so at most one reader from this method is open on the
        ' connection handed to SKDATA.
        Dim RS As SqlDataReader
        ' The With block spans the whole table list. The FillTable calls use no leading dot and do
        ' not depend on it; only the header setup and the final grid settings do.
        With Msf
            ' Fourteen columns: 0 to 11 are shown, and 12 and 13 are hidden below. The count loop
            ' at the end reads server, database and table from columns 1 to 3 and writes to column
            ' 4, so these positions must not move.
            .Cols.Count = 14
            ' Cutting the grid back to the header row drops the rows of any earlier run, so a
            ' second click does not list or count tables twice.
            .Rows.Count = 1
            ' Row 0 is the header, and the item assignments below write into it.
            .Row = .Rows.Count - 1
            ' Column 0 gets only its caption from this method. Any value below the header in
            ' columns 0 to 3 has to come from FillTable, and the count loop fails on a row whose
            ' columns 1 to 3 do not name a reachable table.
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "From Server"
            .Item(.Row, 2) = "From DataBase"
            .Item(.Row, 3) = "From TableName"
            .Item(.Row, 4) = "Count"
            ' Columns 5 to 7 mirror 1 to 3 for the target side. Nothing in the count loop reads
            ' them, so a target server that cannot be reached does not stop the counting.
            .Item(.Row, 5) = "To Server"
            .Item(.Row, 6) = "To DataBase"
            .Item(.Row, 7) = "To TableName"
            .Item(.Row, 8) = "Count"
            ' Apart from the header row, this method writes no cell in columns 5 to 13. Whatever
            ' appears under "Sele", "Result" and "Error Message" after a run comes from FillTable.
            .Item(.Row, 9) = "Sele"
            .Item(.Row, 10) = "Result"
            .Item(.Row, 11) = "Error Message"
            ' Captions go into row 0 only. Rows added later sit below it, which is why the count
            ' loop starts at 1 and never sends a caption such as "From Server" to the database.
            .Item(.Row, 12) = "Connection"
            .Item(.Row, 13) = "Condition"
            ' Connection and Condition stay in the grid but are hidden from the user.
            .Cols(12).Visible = False
            ' Hiding changes only how the grid is drawn. Cols.Count stays 14 and every column
            ' keeps its index, so the positions read by the count loop are the same whether a
            ' column is shown or not.
            .Cols(13).Visible = False
        ' In the main group, the suffix "Main" is appended to both typed database names, so "Shop"
        ' in the from box becomes "ShopMain". DbName2 carries the group tag passed as FillTable's
        ' last argument: "MAIN" here, and "TRAN" or "BACK" in the loop. DbName3 holds a row
        ' condition, not a database name, and stays empty for every table in this group.
        DbName = "Main"
        ' The tag is "MAIN" in capitals while the suffix is "Main". They are separate values, so
        ' changing the suffix renames the databases without changing the tag. For example, a from
        ' box of "Shop" and a to box of "ShopNew" give source "ShopMain" and target "ShopNewMain",
        ' both tagged "MAIN".
        DbName2 = "MAIN"
        DbName3 = ""
GetTable1:
        ' The count loop later visits grid rows from the top. The order in which FillTable leaves
        ' rows therefore decides which tables are counted first, and so which rows are still
        ' uncounted if a query fails partway through.
        TableName = "AgentMaster"
ToTable1:
        TblCode = "AgentMaster"
        ' Each block sets TableName and TblCode to the same name. It then calls FillTable with the
        ' trimmed server names from the two boxes and the trimmed database names plus the group
        ' suffix. Calls run in written order, so a new table goes in as a block of the same form
        ' inside the right group.
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable2:
        TableName = "AreaLineMaster"
ToTable2:
        TblCode = "AreaLineMaster"
        ' Trim applies only to the typed part, before the suffix is added. A from box holding "
        ' Shop " gives "ShopMain", but inner spaces survive, so "My Shop" gives "My ShopMain". The
        ' server names are trimmed the same way and get no suffix.
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable3:
        TableName = "AreaMaster"
ToTable3:
        TblCode = "AreaMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable4:
        ' BackUpDataBases gets nothing special here. It is read from the main database like its
        ' neighbours and is listed once, not again in the backup pass of the loop below.
        TableName = "BackUpDataBases"
ToTable4:
        TblCode = "BackUpDataBases"
        ' Arguments go in this order: source server, target server, source database, target
        ' database, table, table code, condition, group tag. Swapping the text in the two server
        ' boxes, or in the two database boxes, swaps every source with its target for the whole
        ' run.
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable5:
        TableName = "BankMaster"
ToTable5:
        TblCode = "BankMaster"
        ' An empty database box still yields a name, because Trim("") & "Main" is "Main". With
        ' both boxes blank, every main-group row points at a database called "Main" on each
        ' server.
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable6:
        TableName = "Branch"
ToTable6:
        TblCode = "Branch"
        ' The handler does not hand control back to the message loop before the closing message.
        ' The text boxes cannot change between calls, so every block in one run reads the same
        ' server and database text.
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable7:
        TableName = "Bullion"
ToTable7:
        TblCode = "Bullion"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable8:
        TableName = "BullionBase"
ToTable8:
        TblCode = "BullionBase"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable9:
        TableName = "CashCounter"
ToTable9:
        TblCode = "CashCounter"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable10:
        TableName = "Category"
ToTable10:
        TblCode = "Category"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable11:
        TableName = "CentRateMaster"
ToTable11:
        TblCode = "CentRateMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable12:
        TableName = "ClientsSystem"
ToTable12:
        TblCode = "ClientsSystem"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable13:
        TableName = "Code"
ToTable13:
        TblCode = "Code"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable14:
        TableName = "CollectionMaster"
ToTable14:
        TblCode = "CollectionMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable15:
        TableName = "ColourMaster"
ToTable15:
        TblCode = "ColourMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable16:
        TableName = "Customer"
ToTable16:
        ' Customer, CustomerAddress, CustomerDetails and CustomerT are listed once, from the main
        ' database. CustomerLog and the customer points tables are listed later inside the loop,
        ' once for the transaction database and once for the backup.
        TblCode = "Customer"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable17:
        TableName = "CustomerAddress"
ToTable17:
        TblCode = "CustomerAddress"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable18:
        TableName = "CustomerDetails"
ToTable18:
        TblCode = "CustomerDetails"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable19:
        TableName = "CustomerT"
ToTable19:
        TblCode = "CustomerT"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable20:
        TableName = "Department"
ToTable20:
        TblCode = "Department"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable21:
        TableName = "Designation"
ToTable21:
        TblCode = "Designation"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable22:
        TableName = "DesignMaster"
ToTable22:
        TblCode = "DesignMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable23:
        ' DeviceTrans sits in the main group, while most tables ending in Trans sit in the loop.
        ' The block's placement, not the table name, decides which database suffix and group tag a
        ' table gets.
        TableName = "DeviceTrans"
ToTable23:
        TblCode = "DeviceTrans"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable24:
        TableName = "DiscMaster"
ToTable24:
        TblCode = "DiscMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable25:
        TableName = "Division"
ToTable25:
        TblCode = "Division"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable26:
        TableName = "EmailTable"
ToTable26:
        TblCode = "EmailTable"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable27:
        TableName = "FixedAmount"
ToTable27:
        TblCode = "FixedAmount"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable28:
        TableName = "Flag"
ToTable28:
        TblCode = "Flag"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable29:
        TableName = "FloorMaster"
ToTable29:
        TblCode = "FloorMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable30:
        TableName = "GiftCouponMaster"
ToTable30:
        TblCode = "GiftCouponMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

' Label numbers do not follow call order: GetTable42 runs between GetTable30 and GetTable31. Only
' the written position of a block decides when its FillTable call happens.
GetTable42:
        TableName = "GIFTFIXMASTER"
ToTable42:
        TblCode = "GIFTFIXMASTER"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable31:
        TableName = "GiftVoucher"
ToTable31:
        TblCode = "GiftVoucher"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable32:
        TableName = "GodownMaster"
ToTable32:
        TblCode = "GodownMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable33:
        TableName = "HMMCWastage"
ToTable33:
        TblCode = "HMMCWastage"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable34:
        TableName = "Holidays"
ToTable34:
        TblCode = "Holidays"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable35:
        TableName = "IncentiveMaster"
ToTable35:
        TblCode = "IncentiveMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable36:
        ' Table names are passed exactly as written, in any mix of case. Whether "KARAT" matches a
        ' table created as "Karat" depends on the database collation, since the count query puts
        ' the name in brackets unchanged.
        TableName = "KARAT"
ToTable36:
        TblCode = "KARAT"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable37:
        TableName = "LinkAcBankDetails"
ToTable37:
        TblCode = "LinkAcBankDetails"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable38:
        TableName = "LinkAcHead"
ToTable38:
        TblCode = "LinkAcHead"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable39:
        TableName = "LinkProduct"
ToTable39:
        TblCode = "LinkProduct"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable40:
        TableName = "LinkSize"
ToTable40:
        TblCode = "LinkSize"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable41:
        ' LoanScheme is in the main group with no company-code test, so it is listed for every
        ' code. The loan tables in the loop, by contrast, need one of the ten codes tested there.
        TableName = "LoanScheme"
ToTable41:
        TblCode = "LoanScheme"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable43:
        TableName = "MarketRate"
ToTable43:
        TblCode = "MarketRate"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable44:
        TableName = "Metal"
ToTable44:
        TblCode = "Metal"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable45:
        TableName = "OldItem"
ToTable45:
        TblCode = "OldItem"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable46:
        TableName = "Operator"
ToTable46:
        TblCode = "Operator"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable47:
        TableName = "OperatorLog"
ToTable47:
        TblCode = "OperatorLog"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable48:
        TableName = "OperDepartMent"
ToTable48:
        TblCode = "OperDepartMent"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable49:
        TableName = "ParamControl"
ToTable49:
        TblCode = "ParamControl"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable50:
        TableName = "ParamcontrolLog"
ToTable50:
        TblCode = "ParamcontrolLog"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable51:
        TableName = "Params"
ToTable51:
        TblCode = "Params"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable52:
        TableName = "PCounter"
ToTable52:
        TblCode = "PCounter"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable53:
        TableName = "PDepartment"
ToTable53:
        TblCode = "PDepartment"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable54:
        TableName = "Product"
ToTable54:
        TblCode = "Product"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable55:
        TableName = "ProductGroup"
ToTable55:
        TblCode = "ProductGroup"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable56:
        TableName = "PROJECT"
ToTable56:
        TblCode = "PROJECT"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable57:
        TableName = "PurchaseRateSettings"
ToTable57:
        TblCode = "PurchaseRateSettings"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable58:
        TableName = "RangeMaster"
ToTable58:
        TblCode = "RangeMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable59:
        TableName = "RateMaster"
ToTable59:
        TblCode = "RateMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable60:
        TableName = "ReOrder"
ToTable60:
        TblCode = "ReOrder"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

        ' These nine company codes skip SalaryMaster and SalaryTran, because the Then branch is
        ' empty and only the Else copies them. compcode is trimmed and upper-cased first, so
        ' "srrd0 " matches too. Any other value, including an empty code, copies both salary
        ' tables.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
        Else
' Worked case: compcode "SRRA0" is not in this list (only "SRRA4" is), so its salary tables are
' listed, and it also matches the loan list in the loop. The two lists share no code, so a company
' listed here never gets the loan tables either.
GetTable61:
            TableName = "SalaryMaster"
ToTable61:
            TblCode = "SalaryMaster"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable62:
            TableName = "SalaryTran"
ToTable62:
            TblCode = "SalaryTran"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

        End If

' Both branches of the salary test rejoin here. SalesRateSettings and every later main-group table
' are listed for every company code.
GetTable63:
        TableName = "SalesRateSettings"
ToTable63:
        TblCode = "SalesRateSettings"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

' Scheme, like SecurityMast at GetTable961, carries a label number out of sequence. Its place
' between SalesRateSettings and SectionDetail is what fixes when it is listed.
GetTable964:
        TableName = "Scheme"
ToTable964:
        TblCode = "Scheme"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable64:
        TableName = "SectionDetail"
ToTable64:
        TblCode = "SectionDetail"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable65:
        TableName = "SectionMaster"
ToTable65:
        TblCode = "SectionMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable961:
        TableName = "SecurityMast"
ToTable961:
        TblCode = "SecurityMast"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable66:
        TableName = "Shifts"
ToTable66:
        TblCode = "Shifts"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable67:
        TableName = "SizeMaster"
ToTable67:
        TblCode = "SizeMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable68:
        TableName = "SkSunYear"
ToTable68:
        TblCode = "SkSunYear"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable69:
        TableName = "SmithHMMCWastage"
ToTable69:
        TblCode = "SmithHMMCWastage"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable70:
        ' SMSTable appears here for the main database and again in the loop for the transaction
        ' and backup databases. The calls differ in database name, so one does not repeat the
        ' other.
        TableName = "SMSTable"
ToTable70:
        TblCode = "SMSTable"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable71:
        TableName = "Staff"
ToTable71:
        TblCode = "Staff"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable72:
        TableName = "StaffAttnd"
ToTable72:
        TblCode = "StaffAttnd"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable73:
        TableName = "StaffAttndDetailss"
ToTable73:
        TblCode = "StaffAttndDetailss"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable74:
        TableName = "StaffAttnds"
ToTable74:
        TblCode = "StaffAttnds"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable75:
        TableName = "StaffLatePay"
ToTable75:
        TblCode = "StaffLatePay"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable76:
        TableName = "StaffShifts"
ToTable76:
        TblCode = "StaffShifts"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable77:
        TableName = "StaffTimeMaster"
ToTable77:
        TblCode = "StaffTimeMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable78:
        TableName = "StockGroup"
ToTable78:
        TblCode = "StockGroup"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable79:
        TableName = "StockType"
ToTable79:
        TblCode = "StockType"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable80:
        TableName = "Stone"
ToTable80:
        TblCode = "Stone"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable81:
        TableName = "StyleMaster"
ToTable81:
        TblCode = "StyleMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable82:
        TableName = "SubProduct"
ToTable82:
        TblCode = "SubProduct"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable83:
        TableName = "TagType"
ToTable83:
        TblCode = "TagType"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable84:
        TableName = "UOMMaster"
ToTable84:
        TblCode = "UOMMaster"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable85:
        TableName = "VendorProduct"
ToTable85:
        TblCode = "VendorProduct"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable86:
        TableName = "VendorVisit"
ToTable86:
        TblCode = "VendorVisit"
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable87:
        TableName = "ViewMaster"
ToTable87:
        TblCode = "ViewMaster"
        ' ViewMaster is the last main-group call. DbName is still "Main" and DbName3 is still
        ' empty here, so a table added after this line but before the loop still gets the main
        ' database and no condition.
        Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


        ' Pass 1 lists the transaction database tables, and pass 2 repeats the same list against
        ' the backup database. Every table and every company-code condition inside the loop
        ' therefore runs twice.
        For k = 1 To 2

            ' Characters 6 to 9 of TRANDB become the database suffix. TRANDB "ABCDE6789" gives
            ' "6789", so "Shop" in the from box yields "Shop6789". Mid returns fewer characters
            ' when TRANDB is shorter than 9, and an empty string when it is shorter than 6, which
            ' leaves the typed database name bare.
            DbName = Mid(TRANDB, 6, 4)
            ' Each pass rebuilds the suffix and tag from TRANDB. On pass 2 the transaction values
            ' are set and then overwritten, so nothing from pass 1 carries into the names. DbName3
            ' is the exception: it is not set here and keeps whatever the last block of the
            ' previous pass left.
            DbName2 = "TRAN"
            ' The backup database uses the same four characters with "BK" in front, so "6789"
            ' becomes "BK6789" and the name becomes "ShopBK6789". The source and target names
            ' always get the same suffix, so both servers must follow the same naming.
            If k = 2 Then
                ' Edge case: if TRANDB is shorter than 6 characters, the suffix is empty. Pass 1
                ' then uses the bare typed names, while pass 2 still adds "BK", so a from box of
                ' "Shop" lists "Shop" on pass 1 and "ShopBK" on pass 2.
                DbName = "BK" & Mid(TRANDB, 6, 4)
                DbName2 = "BACK"
            End If
GetTable88:
            ' On pass 1, DbName3 is still the empty string left by the main group, so AcHeadMaster
            ' is passed no condition.
            TableName = "AcHeadMaster"
ToTable88:
            TblCode = "AcHeadMaster"
            ' Worked call for pass 1, with a from box of "Shop", a to box of "Dest" and TRANDB
            ' "ABCDE6789". FillTable receives the two trimmed servers, "Shop6789", "Dest6789",
            ' "AcHeadMaster" twice, an empty condition and "TRAN". On pass 2 the databases become
            ' "ShopBK6789" and "DestBK6789", and the tag becomes "BACK".
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable89:
            TableName = "Authentication"
ToTable89:
            TblCode = "Authentication"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable90:
            TableName = "BControl"
ToTable90:
            TblCode = "BControl"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable91:
            TableName = "BillControl"
ToTable91:
            TblCode = "BillControl"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable92:
            TableName = "BranchBControl"
ToTable92:
            TblCode = "BranchBControl"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable93:
            TableName = "BudJet"
ToTable93:
            TblCode = "BudJet"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable94:
            TableName = "ReportsTest"
ToTable94:
            TblCode = "ReportsTest"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable95:
            TableName = "CardTrans"
ToTable95:
            TblCode = "CardTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable96:
            TableName = "CashCounterTrans"
ToTable96:
            TblCode = "CashCounterTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable97:
            TableName = "Collection"
ToTable97:
            TblCode = "Collection"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable98:
            TableName = "CollectionL"
ToTable98:
            TblCode = "CollectionL"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable99:
            ' Tables ending in Tmp or L are listed exactly like their main tables. Nothing here
            ' filters, skips or reorders them, so each is listed from both the transaction and the
            ' backup database.
            TableName = "CollectionTmp"
ToTable99:
            TblCode = "CollectionTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable100:
            TableName = "CollTran"
ToTable100:
            TblCode = "CollTran"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable101:
            TableName = "ComplementTrans"
ToTable101:
            TblCode = "ComplementTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable102:
            TableName = "CustCardPoints"
ToTable102:
            TblCode = "CustCardPoints"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable103:
            TableName = "CustomerLog"
ToTable103:
            TblCode = "CustomerLog"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable967:
            TableName = "CustomerOfferPoints"
ToTable967:
            TblCode = "CustomerOfferPoints"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable966:
            ' CustomerOfferPoints (label 967) runs before CustomerPoints (966) and
            ' CustomerPointsTmp (1035). As elsewhere, label numbers say nothing about order.
            TableName = "CustomerPoints"
ToTable966:
            TblCode = "CustomerPoints"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1035:
            TableName = "CustomerPointsTmp"
ToTable1035:
            TblCode = "CustomerPointsTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable104:
            TableName = "DateSession"
ToTable104:
            TblCode = "DateSession"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable105:
            TableName = "DPurchase"
ToTable105:
            TblCode = "DPurchase"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable106:
            TableName = "DPurchaseL"
ToTable106:
            TblCode = "DPurchaseL"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1036:
            TableName = "ErrTablePay"
ToTable1036:
            TblCode = "ErrTablePay"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable1037:
            TableName = "Estimate"
ToTable1037:
            TblCode = "Estimate"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable1041:
            TableName = "EstimateStone"
ToTable1041:
            TblCode = "EstimateStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1135:
            TableName = "EstimateStoneTmp"
ToTable1135:
            TblCode = "EstimateStoneTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1038:
            TableName = "EstimateTmp"
ToTable1038:
            TblCode = "EstimateTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1039:
            TableName = "EstJewelCustRecd"
ToTable1039:
            TblCode = "EstJewelCustRecd"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable1040:
            TableName = "EstJewelCustRecdTmp"
ToTable1040:
            TblCode = "EstJewelCustRecdTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


            ' Only these ten company codes copy the estimate loan tables; an empty or unlisted
            ' compcode skips them. The same list is repeated word for word in every loan If that
            ' follows, so a code added or removed here must be changed in each copy.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
' Worked case: compcode " srr11 " is trimmed and upper-cased to "SRR11" and matches, so this table
' is listed on both passes. "SRRD0" matches none of the ten, so it is skipped. Or evaluates all
' ten comparisons even after a match, which changes nothing here, since each comparison only reads
' compcode.
GetTable1042:
                TableName = "EstLoanCal"
ToTable1042:
                TblCode = "EstLoanCal"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            ' Each loan table has its own copy of the test instead of sharing one If block, so a
            ' block moved elsewhere keeps its gate. Nothing in this method assigns compcode
            ' between these tests.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable1043:
                TableName = "EstLoanTran"
ToTable1043:
                TblCode = "EstLoanTran"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable1044:
                TableName = "EstLoanTranL"
ToTable1044:
                TblCode = "EstLoanTranL"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If


GetTable1045:
            ' The estimate loan gate ends above. EstOrderSales and the estimate tables after it
            ' are listed for every company code.
            TableName = "EstOrderSales"
ToTable1045:
            TblCode = "EstOrderSales"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1046:
            TableName = "EstSales"
ToTable1046:
            TblCode = "EstSales"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1047:
            TableName = "EstSalesReturn"
ToTable1047:
            TblCode = "EstSalesReturn"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1048:
            TableName = "EstSalesStone"
ToTable1048:
            TblCode = "EstSalesStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1049:
            TableName = "EstSalesStoneTmp"
ToTable1049:
            TblCode = "EstSalesStoneTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1050:
            TableName = "EstSalesTmp"
ToTable1050:
            TblCode = "EstSalesTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1051:
            TableName = "EstSavTran"
ToTable1051:
            TblCode = "EstSavTran"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable107:
            ' GiftCoupon belongs to the transaction list and so is listed from both the
            ' transaction and the backup database. GiftCouponMaster is listed once, from the main
            ' database; the names are similar, but the calls use different database suffixes.
            TableName = "GiftCoupon"
ToTable107:
            TblCode = "GiftCoupon"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable108:
            TableName = "GiftTrans"
ToTable108:
            TblCode = "GiftTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable109:
            TableName = "IncSecMaster"
ToTable109:
            TblCode = "IncSecMaster"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable110:
            TableName = "IncSecMastOP"
ToTable110:
            TblCode = "IncSecMastOP"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable111:
            TableName = "IncSecMastPG"
ToTable111:
            TblCode = "IncSecMastPG"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable112:
            TableName = "InOutLog"
ToTable112:
            TblCode = "InOutLog"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable113:
            TableName = "InspTrans"
ToTable113:
            TblCode = "InspTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable114:
            TableName = "InspTransCus"
ToTable114:
            TblCode = "InspTransCus"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable115:
            TableName = "InspTransStone"
ToTable115:
            TblCode = "InspTransStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable116:
            TableName = "InspTransStoneCus"
ToTable116:
            TblCode = "InspTransStoneCus"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable117:
            TableName = "InWardTrans"
ToTable117:
            TblCode = "InWardTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable118:
            TableName = "InWardTransStone"
ToTable118:
            TblCode = "InWardTransStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable119:
            TableName = "JewelCustRecd"
ToTable119:
            TblCode = "JewelCustRecd"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable120:
            TableName = "JewelOrder"
ToTable120:
            TblCode = "JewelOrder"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable121:
            TableName = "JewelOrderEst"
ToTable121:
            TblCode = "JewelOrderEst"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable122:
            TableName = "JewelOrderEstStone"
ToTable122:
            TblCode = "JewelOrderEstStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable123:
            TableName = "JewelOrderStone"
ToTable123:
            TblCode = "JewelOrderStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable124:
            TableName = "JewelRepairSmith"
ToTable124:
            TblCode = "JewelRepairSmith"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable1222:
            TableName = "JewelRepairSmithEst"
ToTable1222:
            TblCode = "JewelRepairSmithEst"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


            ' The loan tables from LoanCal to LoanTranL are each guarded by the same ten codes as
            ' the estimate loan tables above.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
' Worked count: a code on the ten-code list adds ten loan calls here and three estimate loan calls
' above on each pass. Over the two passes that is 26 more FillTable calls per run than for a code
' off the list.
GetTable125:
                TableName = "LoanCal"
ToTable125:
                TblCode = "LoanCal"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable126:
                TableName = "LoanDetails"
ToTable126:
                TblCode = "LoanDetails"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable127:
                TableName = "LoanDetailsL"
ToTable127:
                TblCode = "LoanDetailsL"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable128:
                TableName = "LoanMaster"
ToTable128:
                TblCode = "LoanMaster"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable129:
                TableName = "LoanParams"
ToTable129:
                TblCode = "LoanParams"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable130:
                TableName = "LoanRemainderDetails"
ToTable130:
                TblCode = "LoanRemainderDetails"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable131:
                TableName = "LoanSchemeChange"
ToTable131:
                TblCode = "LoanSchemeChange"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable132:
                TableName = "LoanSelfCloseDetails"
ToTable132:
                TblCode = "LoanSelfCloseDetails"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable133:
                TableName = "LoanTran"
ToTable133:
                TblCode = "LoanTran"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
GetTable134:
                TableName = "LoanTranL"
ToTable134:
                TblCode = "LoanTranL"
                Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)
            End If

' From LogReport on, tables are copied for every company code again.
GetTable135:
            TableName = "LogReport"
ToTable135:
            TblCode = "LogReport"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable136:
            TableName = "Lot"
ToTable136:
            TblCode = "Lot"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable137:
            TableName = "LotTrans"
ToTable137:
            TblCode = "LotTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable138:
            TableName = "Melting"
ToTable138:
            TblCode = "Melting"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable139:
            TableName = "MeltingProcess"
ToTable139:
            TblCode = "MeltingProcess"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable140:
            TableName = "MeltingTrans"
ToTable140:
            TblCode = "MeltingTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable141:
            TableName = "MetalTrans"
ToTable141:
            TblCode = "MetalTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable142:
            TableName = "MobileTrack"
ToTable142:
            TblCode = "MobileTrack"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable143:
            TableName = "NonConversation"
ToTable143:
            TblCode = "NonConversation"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable144:
            TableName = "NonTaged"
ToTable144:
            TblCode = "NonTaged"
            ' From here on, DbName3 holds a WHERE clause, so NonTaged is passed with rows marked
            ' de = 'Y' left out. isnull turns a NULL de into '', so those rows are kept. A bare
            ' de<>'Y' would drop them, because a comparison with NULL is never true. The variable
            ' keeps this value for every later call until it is set back to an empty string.
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable968:
            TableName = "NONTAGEDBranch"
ToTable968:
            TblCode = "NONTAGEDBranch"
            ' Setting the same filter again keeps this block's condition if it is moved away from
            ' NonTaged. NonTagedScan below has no such line, so its condition depends only on its
            ' position.
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

' NonTagedScan sets no condition of its own, so it is passed the same de filter still set by the
' block above.
GetTable145:
            TableName = "NonTagedScan"
ToTable145:
            TblCode = "NonTagedScan"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable146:
            TableName = "NonTagStone"
ToTable146:
            TblCode = "NonTagStone"
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable969:
            TableName = "NONTAGSTONEBranch"
ToTable969:
            TblCode = "NONTAGSTONEBranch"
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

            ' Clears the filter so the tables after the stock group are passed no condition.
            ' Everything from OpeningBal to SusTransSales relies on this reset, since those blocks
            ' do not set DbName3 themselves.
            DbName3 = ""

GetTable147:
            TableName = "OnlCustTran"
ToTable147:
            TblCode = "OnlCustTran"
            ' This second clear repeats the reset just above. OnlCustTran and OnlinePayHistory
            ' therefore get no condition even if they are moved ahead of that reset.
            DbName3 = ""
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable148:
            TableName = "OnlinePayHistory"
ToTable148:
            TblCode = "OnlinePayHistory"
            DbName3 = ""
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable149:
            TableName = "OpeningBal"
ToTable149:
            TblCode = "OpeningBal"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable150:
            TableName = "OthIssue"
ToTable150:
            TblCode = "OthIssue"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable151:
            TableName = "OthIssueStone"
ToTable151:
            TblCode = "OthIssueStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable152:
            TableName = "OutStanding"
ToTable152:
            TblCode = "OutStanding"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable970:
            ' Unlike the NONTAGED and NONTAGSTONE branch tables, OutStandingBranch gets no row
            ' condition, because DbName3 is empty at this point. A de filter for it would have to
            ' be set inside this block.
            TableName = "OutStandingBranch"
ToTable970:
            TblCode = "OutStandingBranch"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable153:
            TableName = "OutStandingL"
ToTable153:
            TblCode = "OutStandingL"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable154:
            TableName = "OutStandingTOBE"
ToTable154:
            TblCode = "OutStandingTOBE"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable155:
            TableName = "OutWardTrans"
ToTable155:
            TblCode = "OutWardTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable156:
            TableName = "OutWardTransStone"
ToTable156:
            TblCode = "OutWardTransStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable157:
            ' Purchase, PurchaseOrder, Sales and the sales tables that follow are passed no
            ' condition. In this list, the de filter is applied only to the tagged and non-tagged
            ' stock tables.
            TableName = "Purchase"
ToTable157:
            TblCode = "Purchase"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable158:
            TableName = "PurchaseOrder"
ToTable158:
            TblCode = "PurchaseOrder"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable159:
            TableName = "RCMTrans"
ToTable159:
            TblCode = "RCMTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable160:
            TableName = "Sales"
ToTable160:
            TblCode = "Sales"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable161:
            TableName = "SalesChitWast"
ToTable161:
            TblCode = "SalesChitWast"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable162:
            TableName = "SalesReturn"
ToTable162:
            TblCode = "SalesReturn"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable163:
            TableName = "SalesStone"
ToTable163:
            TblCode = "SalesStone"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable164:
            TableName = "SalesTmp"
ToTable164:
            TblCode = "SalesTmp"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable165:
            TableName = "SavAuditDetails"
ToTable165:
            TblCode = "SavAuditDetails"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable166:
            TableName = "SavMaster"
ToTable166:
            TblCode = "SavMaster"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable167:
            TableName = "SavTran"
ToTable167:
            TblCode = "SavTran"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable168:
            TableName = "SavTranL"
ToTable168:
            TblCode = "SavTranL"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable169:
            TableName = "SavTranMac"
ToTable169:
            TblCode = "SavTranMac"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable170:
            TableName = "SavWtDetails"
ToTable170:
            TblCode = "SavWtDetails"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable171:
            ' ScanStock and ScanTrans are passed no condition. NonTagedScan, earlier in the list,
            ' carries the de filter only because it sits inside the run of filtered blocks.
            TableName = "ScanStock"
ToTable171:
            TblCode = "ScanStock"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable172:
            TableName = "ScanTrans"
ToTable172:
            TblCode = "ScanTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable173:
            ' With a from box of "Shop" and TRANDB "ABCDE6789", one run passes SMSTable three
            ' times: from "ShopMain", "Shop6789" and "ShopBK6789". Three separate source databases
            ' are therefore named for it.
            TableName = "SMSTable"
ToTable173:
            TblCode = "SMSTable"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable174:
            TableName = "SMSTableChk"
ToTable174:
            TblCode = "SMSTableChk"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable175:
            TableName = "SRRMessage"
ToTable175:
            TblCode = "SRRMessage"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable176:
            TableName = "StaffCommission"
ToTable176:
            TblCode = "StaffCommission"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable177:
            TableName = "StockHand"
ToTable177:
            TblCode = "StockHand"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable178:
            TableName = "Stocks"
ToTable178:
            TblCode = "Stocks"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable179:
            TableName = "SusTrans"
ToTable179:
            TblCode = "SusTrans"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable180:
            TableName = "SusTransCus"
ToTable180:
            TblCode = "SusTransCus"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable181:
            TableName = "SusTransSales"
ToTable181:
            TblCode = "SusTransSales"
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable182:
            TableName = "Taged"
ToTable182:
            TblCode = "Taged"
            ' The tagged stock tables, through TagStoneBranch, take the same de filter as the
            ' non-tagged ones.
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable971:
            TableName = "TagedBranch"
ToTable971:
            TblCode = "TagedBranch"
            ' TagedBranch, TagedMS, TagStone and TagStoneBranch each set the condition again. It
            ' stays set after TagStoneBranch and is cleared only at Testing.
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable183:
            TableName = "TagedMS"
ToTable183:
            TblCode = "TagedMS"
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable184:
            TableName = "TagStone"
ToTable184:
            TblCode = "TagStone"
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable9699:
            TableName = "TagStoneBranch"
ToTable9699:
            TblCode = "TagStoneBranch"
            DbName3 = " Where isnull(de,'')<>'Y' "
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)


GetTable185:
            TableName = "Testing"
ToTable185:
            TblCode = "Testing"
            ' Resets the filter for Testing and WalkInRegister. It also means the second pass
            ' starts with an empty condition. WalkInRegister is the last block, so without this
            ' AcHeadMaster in the backup pass would inherit whatever condition was last set.
            DbName3 = ""
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

GetTable186:
            TableName = "WalkInRegister"
ToTable186:
            TblCode = "WalkInRegister"
            ' Clearing again keeps WalkInRegister free of any condition even if Testing is moved
            ' or removed. After this call Next raises k; after pass 2, control leaves the loop
            ' with DbName3 empty.
            DbName3 = ""
            Call FillTable(Trim(txtFrServerName.Text), Trim(txtToServerName.Text), Trim(txtFromDataBase.Text) & DbName, Trim(txtToDataBase.Text) & DbName, TableName, TblCode, DbName3, DbName2)

        Next

            ' Sized after every row is in, so the widths fit the longest names across all three
            ' groups.
            .AutoSizeCols()
            ' Puts the cursor on the header cell and scrolls to the top before counting starts.
            .Row = 0
            .Col = 0
            .TopRow = 0
            ' Focus gives the grid keyboard focus. The counting that follows still blocks input
            ' until the closing message appears.
            .Focus()
        End With

        i = 0
        j = 0
' The second With block works on the same grid as the first. By this point every FillTable call
' has returned, and VB evaluates the For bound once, so the number of rows to count is fixed for
' this run.
CompRow:
        With Msf
            ' One count query runs per data row, from row 1 onward. If only the header row is
            ' left, the loop body never runs and the message still appears.
            For j = 1 To .Rows.Count - 1
                ' Scrolls the row being counted into view, and Refresh repaints at once. The loop
                ' blocks the UI thread, so without the explicit repaint the grid would not redraw
                ' until the end.
                .TopRow = j
                .Refresh()
                ' Builds a four-part name, [server].[database].Dbo.[table], from columns 1 to 3
                ' (the source side) and runs it on BackCon. Each "]" inside a name is doubled so
                ' it stays within its bracketed identifier; a table named a]b becomes [a]]b]. The
                ' server in column 1 must be reachable under that name from the server behind
                ' BackCon, either as the local server or as a linked server. The query has no
                ' WHERE clause, so it counts every row regardless of the condition passed to
                ' FillTable, including stock rows marked de = 'Y'.
                RS = conset.SKDATA("Select count(*) Cnt from [" & Replace(Trim(.Item(j, 1) & ""), "]", "]]") & "].[" & Replace(Trim(.Item(j, 2) & ""), "]", "]]") & "].Dbo.[" & Replace(Trim(.Item(j, 3) & ""), "]", "]]") & "] ", conset.BackCon)
                ' count(*) always yields one row, so this normally succeeds. The test only keeps a
                ' missing row from reaching RS("Cnt").
                If RS.Read = True Then
                    ' Stored as text in column 4, the source count; appending "" turns a DBNull
                    ' into an empty string. The target count in column 8 is not touched here.
                    .Item(j, 4) = Trim(RS("Cnt") & "")
                End If
                ' The reader is closed before the next row's query runs. There is no error
                ' handling in the loop, so a failing query ends the handler and the rows after it
                ' are not counted.
                RS.Close()
            Next
            ' Scrolls back to the top once all counts are in.
            .TopRow = 0
        End With
        ' Reached only after every row has been counted; an exception in the loop skips it.
        MsgBox("Refresh Finished")
        ' Normal end of the handler, reached once the message box is dismissed. The RefreshForm
        ' label below has no statements after it.
        Exit Sub
RefreshForm:
    End Sub

End Class
