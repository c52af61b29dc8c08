Imports System.Data.SqlClient
Public Class FrmImportMasters
    ''' <summary>
    ''' Collects the transformed keystrokes typed into TxtOper_Pass. TxtOper_Pass_KeyDown builds it
    ''' up, copies it into the text box when Enter is pressed, and then resets it to Nothing.
    ''' </summary>
    Dim TmpStr As String
    ''' <summary>
    ''' Runs each time the form becomes active. It puts the size back to 300 by 191 and the window
    ''' state back to normal, then minimizes the other open forms.
    ''' </summary>
    Private Sub FrmImportMasters_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 300
        Me.Height = 191
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    ''' <summary>
    ''' Sets MdiParent to MainForm and shows MainForm before this form is displayed, so the form
    ''' always opens as an MDI child of that instance.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Loops over Application.OpenForms and minimizes every form except this one and any form whose
    ''' trimmed Tag is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        Dim FRM As Form
        For Each FRM In Application.OpenForms
            ' A form is left alone if it is tagged "mainform" or if its name equals this form's
            ' name. A second open instance of this form is therefore not minimized either.
            If Trim(FRM.Tag) <> "mainform" And Trim(FRM.Name) <> Me.Name Then
                FRM.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the same 300 by 191 size that the Activated handler applies.
    ''' </summary>
    Private Sub FrmImportMasters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 300
        Me.Height = 191
    End Sub
    ''' <summary>
    ''' Copies four master lists from the source database: counters, products, subproducts and
    ''' sizes. All writes go through HeadSQLCOMM inside one transaction, so the stages are committed
    ''' or rolled back together at EXIT1. Each stage loads its table into the DataProduct grid and
    ''' reads values back row by row from the grid.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim SQLADP As SqlDataAdapter
        Dim SQLDS As DataSet
        Dim i As Integer
        Dim FieldStr As String
        Dim Fieldochoose As String
        Dim StrUpdate As String
        Dim HeadConnection As SqlConnection
        Dim HeadSQLCOMM As SqlCommand

        Dim BrConnection As SqlConnection
        Dim BrSqlComm As SqlCommand
        Dim BrSqlReader As SqlDataReader

        Dim TSql As SqlTransaction
        Dim strDbName As String = ""
        ' The source connection string is MainStr with the MAINDB name replaced by HODMAINDB. For
        ' example, a string naming MAINDB as its catalog ends up naming HODMAINDB, with the other
        ' settings unchanged.
        strDbName = conset.MainStr
        strDbName = Replace(strDbName, conset.MAINDB, "HODMAINDB")
        Dim Consor As SqlConnection
        Consor = New SqlConnection()
        Consor.ConnectionString = strDbName
        ' Consor is opened before On Error GoTo takes effect. A failure here therefore raises an
        ' ordinary exception and never reaches EXIT1.
        Consor.Open()
        On Error GoTo EXIT1
        ' HeadMainStr is set to MainStr, so the head connection below opens the same database as
        ' MainStr.
        conset.HeadMainStr = conset.MainStr
        i = 0
        '''''''''START TRANSACTION
        HeadConnection = New SqlConnection(conset.HeadMainStr)
        HeadConnection.Open()
        ' The command runs a throwaway query on sysobjects, and its reader is closed straight
        ' away. A SqlConnection allows only one open reader, so the reader must be closed before
        ' the transaction begins and before HeadSQLCOMM runs any writes.
        HeadSQLCOMM = New SqlCommand("Select * from sysobjects", HeadConnection)
        BrSqlReader = HeadSQLCOMM.ExecuteReader
        If BrSqlReader.IsClosed = False Then BrSqlReader.Close()
        ' The branch connection is opened and checked the same way only when HeadOffice is False.
        ' It takes no part in the writes and is closed at the end.
        If conset.HeadOffice = False Then
            BrConnection = New SqlConnection(conset.MainStr)
            BrConnection.Open()
            BrSqlComm = New SqlCommand("Select * from sysobjects", BrConnection)
            BrSqlReader = BrSqlComm.ExecuteReader
            If BrSqlReader.IsClosed = False Then BrSqlReader.Close()
        End If
        ' Every ExecuteNonQuery below uses HeadSQLCOMM, and HeadSQLCOMM carries this transaction.
        ' Any error jumps to EXIT1, where the transaction is rolled back.
        TSql = HeadConnection.BeginTransaction
        HeadSQLCOMM.Transaction = TSql

        ' Each stage fills a new DataSet under the same table name, "UOMMASTER", and rebinds the
        ' grid to it. The name is only a key and does not reflect the source table.
        SQLADP = New SqlDataAdapter("select * from Ctrstock", Consor)
        SQLDS = New DataSet
        SQLADP.Fill(SQLDS, "UOMMASTER")
        Label2.Refresh()
        Label2.Text = "Product Counter DownLoad "
        Label2.Visible = True
        Label2.Refresh()
        SkPrgBar.Visible = True
        SkPrgBar.Refresh()
        
            With DataProduct
                .DataSource = Nothing
                .DataSource = SQLDS.Tables("UOMMASTER")
                .Refresh()
                .Focus()
                ' Maximum is set to the row count plus one, and Value goes up once per row. With
                ' 10 rows the bar ends at 10 of 11.
                SkPrgBar.Maximum = .Rows.Count + 1
                SkPrgBar.Value = 0
                SkPrgBar.Refresh()
                ' The loop reads from the grid rather than the DataTable, using
                ' DataGridView.Item(column, row).
                For i = 0 To .RowCount - 1
                    SkPrgBar.Value = SkPrgBar.Value + 1
                    SkPrgBar.Refresh()
                    Label2.Text = "Product Counter DownLoad (" & i + 1 & ") of " & .Rows.Count
                    Label2.Refresh()
                    ' The same command object is reused for every statement. Without Clear, the
                    ' next row would add a second @Name and the batch would fail.
                    HeadSQLCOMM.Parameters.Clear()
                    ' The parameter is set once per row and shared by all three writes below,
                    ' which store the trimmed, upper-cased counter name. Appending "" turns a
                    ' DBNull cell into an empty string.
                    HeadSQLCOMM.Parameters.AddWithValue("@Name", UCase(Trim(.Item("NAME", i).Value & "")))
                  
                    ' The existence check goes through conset.SKDATA on conset.TranCon, not
                    ' HeadSQLCOMM, so it runs outside this transaction and reads with the nolock
                    ' hint.
                    BrSqlReader = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.StockType with (nolock) where StockTypeCode =" & Val(Trim(.Item("CtrCode", i).Value & "")), conset.TranCon)
                    ' FieldStr and Fieldochoose grow in step, one column and one value per pair,
                    ' so their order must stay aligned when a column is added or removed.
                    If BrSqlReader.Read = False Then
                        FieldStr = "StockType,"
                        Fieldochoose = "@Name,"
                        FieldStr = FieldStr & "StockTypeCode,"
                        ' Val(Trim(cell & "")) turns the cell into a number. " 7 " gives 7, a
                        ' blank or null cell gives 0, and "12A" gives 12. Numbers are inlined into
                        ' the SQL, while names travel as parameters.
                        Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","
                        FieldStr = FieldStr & "Karat_Code,"
                        Fieldochoose = Fieldochoose & "2,"
                        FieldStr = FieldStr & "Purity,"
                        Fieldochoose = Fieldochoose & "91.6,"
                        FieldStr = FieldStr & "StockTypeOrder,"
                        Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","
                        FieldStr = FieldStr & "PrintRateEst,"
                        Fieldochoose = Fieldochoose & "'N',"
                        FieldStr = FieldStr & "Purchase,"
                        Fieldochoose = Fieldochoose & "'N',"
                        FieldStr = FieldStr & "AddCopperPurchase,"
                        Fieldochoose = Fieldochoose & "'Y',"
                        FieldStr = FieldStr & "PurchaseWt,"
                        Fieldochoose = Fieldochoose & "'N',"
                        FieldStr = FieldStr & "Active"
                        Fieldochoose = Fieldochoose & "'Y'"
                        ' The values list mixes the @Name placeholder, inlined numbers and quoted
                        ' literals. Only @Name needs a parameter.
                        StrUpdate = "insert into StockType (" & FieldStr & ") values (" & Fieldochoose & ")"
                        HeadSQLCOMM.CommandText = StrUpdate
                        HeadSQLCOMM.ExecuteNonQuery()
                    Else
                        ' In the update branch StockTypeCode is the key and is not rewritten. The
                        ' fixed attributes are set again, so rerunning the import overwrites
                        ' manual edits to them.
                        FieldStr = "StockType=@Name,"
                        FieldStr = FieldStr & "Karat_Code=2,"
                        FieldStr = FieldStr & "Purity=91.6,"
                        FieldStr = FieldStr & "StockTypeOrder=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ","
                        FieldStr = FieldStr & "PrintRateEst='N',"
                        FieldStr = FieldStr & "Purchase='N',"
                        FieldStr = FieldStr & "AddCopperPurchase='Y',"
                        FieldStr = FieldStr & "PurchaseWt='N',"
                        FieldStr = FieldStr & "Active='Y'"
                        StrUpdate = "UpDate StockType Set " & FieldStr & " where StockTypeCode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ""
                        HeadSQLCOMM.CommandText = StrUpdate
                        HeadSQLCOMM.ExecuteNonQuery()
                    End If

                    ' StockGroup uses the counter code both as its own code and as StockTypeCode.
                    ' For counter 7 this gives StockType 7, then StockGroup 7 pointing to type 7.
                    BrSqlReader = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.StockGroup with (nolock) where StockGroupCode =" & Val(Trim(.Item("CtrCode", i).Value & "")), conset.TranCon)
                    If BrSqlReader.Read = False Then
                        FieldStr = "StockGroup,"
                        Fieldochoose = "@Name,"
                        FieldStr = FieldStr & "StockGroupCode,"
                        Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","

                        FieldStr = FieldStr & "StockTypeCode,"
                        Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","

                        FieldStr = FieldStr & "Active"
                        Fieldochoose = Fieldochoose & "'Y'"
                        StrUpdate = "insert into StockGroup (" & FieldStr & ") values (" & Fieldochoose & ")"
                        HeadSQLCOMM.CommandText = StrUpdate
                        HeadSQLCOMM.ExecuteNonQuery()
                    Else
                        FieldStr = "StockGroup=@Name,"
                        FieldStr = FieldStr & "StockTypeCode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ","
                        FieldStr = FieldStr & "Active='Y'"
                        StrUpdate = "UpDate StockGroup Set " & FieldStr & " where StockGroupCode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ""
                        HeadSQLCOMM.CommandText = StrUpdate
                        HeadSQLCOMM.ExecuteNonQuery()
                    End If

                    ' ProductGroup continues the chain: ProductGroup 7 points to StockGroup 7. The
                    ' Product stage links products to these groups by the same counter code.
                    BrSqlReader = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where ProductGroupCode =" & Val(Trim(.Item("CtrCode", i).Value & "")), conset.TranCon)
                    If BrSqlReader.Read = False Then
                        FieldStr = "ProductGroup,"
                        Fieldochoose = "@Name,"
                        FieldStr = FieldStr & "ProductGroupCode,"
                        Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","

                        FieldStr = FieldStr & "StockGroupCode,"
                        Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","

                        FieldStr = FieldStr & "Active"
                        Fieldochoose = Fieldochoose & "'Y'"
                        StrUpdate = "insert into ProductGroup (" & FieldStr & ") values (" & Fieldochoose & ")"
                        HeadSQLCOMM.CommandText = StrUpdate
                        HeadSQLCOMM.ExecuteNonQuery()
                    Else
                        FieldStr = "ProductGroup=@Name,"
                        FieldStr = FieldStr & "StockGroupCode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ","
                        FieldStr = FieldStr & "Active='Y'"
                        StrUpdate = "UpDate ProductGroup set " & FieldStr & " where ProductGroupCode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ""
                        HeadSQLCOMM.CommandText = StrUpdate
                        HeadSQLCOMM.ExecuteNonQuery()
                    End If
                Next
               
            End With
        ' The Product stage runs after the counter stage, so by now the ProductGroup matching each
        ' product's CtrCode has already been written in this transaction.
        SQLADP = New SqlDataAdapter("select * from Product", Consor)
        SQLDS = New DataSet
        SQLADP.Fill(SQLDS, "UOMMASTER")
        Label2.Refresh()
        Label2.Text = "Product DownLoad "
        Label2.Refresh()
        SkPrgBar.Visible = True
        SkPrgBar.Refresh()

        With DataProduct
            .DataSource = Nothing
            .DataSource = SQLDS.Tables("UOMMASTER")
            .Refresh()
            .Focus()
            SkPrgBar.Maximum = .Rows.Count + 1
            SkPrgBar.Value = 0
            SkPrgBar.Refresh()
            For i = 0 To .RowCount - 1
                SkPrgBar.Value = SkPrgBar.Value + 1
                SkPrgBar.Refresh()
                Label2.Text = "Product DownLoad (" & i + 1 & ") of " & .Rows.Count
                Label2.Refresh()
                HeadSQLCOMM.Parameters.Clear()
                ' The short name is trimmed, cut to its first 50 characters, then upper-cased.
                ' @Metal is used both as stored text and as the lookup key for metal_Code.
                HeadSQLCOMM.Parameters.AddWithValue("@ProName", UCase(Trim(.Item("ProName", i).Value & "")))
                HeadSQLCOMM.Parameters.AddWithValue("@ShortName", UCase(Mid(Trim(.Item("ShortName", i).Value & ""), 1, 50)))
                HeadSQLCOMM.Parameters.AddWithValue("@Metal", UCase(Trim(.Item("MetalCode", i).Value & "")))
                ' Existing products are matched on ProCode. POrder is also set from ProCode, so
                ' for a new product 15 the display order is 15.
                BrSqlReader = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.Product with (nolock) where ProCode =" & Val(Trim(.Item("ProCode", i).Value & "")), conset.TranCon)
                If BrSqlReader.Read = False Then
                    FieldStr = "Proname,"
                    Fieldochoose = "@ProName,"
                    FieldStr = FieldStr & "Procode,"
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("ProCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "ProductGroupcode,"
                    ' ProductGroupcode comes from the product row's CtrCode. The SubProduct stage
                    ' may later overwrite it.
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("CtrCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "POrder,"
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("ProCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "shname,"
                    Fieldochoose = Fieldochoose & "@ShortName,"

                    FieldStr = FieldStr & "subpro,"
                    Fieldochoose = Fieldochoose & "'Y',"

                    FieldStr = FieldStr & "Category,"
                    Fieldochoose = Fieldochoose & "'GST3P',"

                    FieldStr = FieldStr & "PCounter,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "DivisionCode,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "PDepartmentCode,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "Taged,"
                    Fieldochoose = Fieldochoose & "'Y',"

                    FieldStr = FieldStr & "Tax,"
                    Fieldochoose = Fieldochoose & "'Y',"

                    FieldStr = FieldStr & "metal,"
                    Fieldochoose = Fieldochoose & "@Metal,"

                    FieldStr = FieldStr & "metal_Code,"
                    ' metal_Code is resolved inside the same INSERT by looking up
                    ' MetalCode=@Metal. If no metal matches, the subquery returns no row and the
                    ' column gets NULL.
                    Fieldochoose = Fieldochoose & "(select top 1 Metal_Code from Metal with (nolock) where MetalCode=@Metal),"

                    FieldStr = FieldStr & "Active,"
                    Fieldochoose = Fieldochoose & "'Y',"

                    FieldStr = FieldStr & "tagno,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "tagpre,"
                    Fieldochoose = Fieldochoose & "'',"

                    FieldStr = FieldStr & "Purity,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "defaultweight,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "pieces,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "fifogp,"
                    Fieldochoose = Fieldochoose & "0,"

                    FieldStr = FieldStr & "stone,"
                    Fieldochoose = Fieldochoose & "'Y',"


                    FieldStr = FieldStr & "SaleBillGenerate,"
                    Fieldochoose = Fieldochoose & "'GENERAL',"

                    FieldStr = FieldStr & "purchaseBillGenerate,"
                    Fieldochoose = Fieldochoose & "'GENERAL',"

                    FieldStr = FieldStr & "SaleReturnBillGenerate,"
                    Fieldochoose = Fieldochoose & "'GENERAL',"


                    FieldStr = FieldStr & "purchaseReturnBillGenerate,"
                    Fieldochoose = Fieldochoose & "'GENERAL',"

                    FieldStr = FieldStr & "ReceiptBillGenerate,"
                    Fieldochoose = Fieldochoose & "'GENERAL',"


                    FieldStr = FieldStr & "IssueBillGenerate"
                    Fieldochoose = Fieldochoose & "'GENERAL'"
                    StrUpdate = "insert into Product(" & FieldStr & ") values (" & Fieldochoose & ")"
                    HeadSQLCOMM.CommandText = StrUpdate
                    HeadSQLCOMM.ExecuteNonQuery()
                Else
                    ' The update branch matches on Procode and rewrites every other column,
                    ' including the fixed defaults.
                    FieldStr = "Proname=@ProName,"

                    FieldStr = FieldStr & "ProductGroupcode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "POrder=" & Val(Trim(.Item("ProCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "shname=@ShortName,"

                    FieldStr = FieldStr & "subpro='Y',"

                    FieldStr = FieldStr & "Category='GST3P',"

                    FieldStr = FieldStr & "PCounter=0,"

                    FieldStr = FieldStr & "DivisionCode=0,"

                    FieldStr = FieldStr & "PDepartmentCode=0,"

                    FieldStr = FieldStr & "Taged='Y',"

                    FieldStr = FieldStr & "Tax='Y',"

                    FieldStr = FieldStr & "metal=@Metal,"

                    FieldStr = FieldStr & "metal_Code=(select top 1 Metal_Code from Metal with (nolock) where MetalCode=@Metal),"

                    FieldStr = FieldStr & "Active='Y',"

                    FieldStr = FieldStr & "tagno=0,"

                    FieldStr = FieldStr & "tagpre='',"

                    FieldStr = FieldStr & "Purity=0,"

                    FieldStr = FieldStr & "defaultweight=0,"

                    FieldStr = FieldStr & "pieces=0,"

                    FieldStr = FieldStr & "fifogp=0,"

                    FieldStr = FieldStr & "stone='Y',"

                    FieldStr = FieldStr & "SaleBillGenerate='GENERAL',"

                    FieldStr = FieldStr & "purchaseBillGenerate='GENERAL',"

                    FieldStr = FieldStr & "SaleReturnBillGenerate='GENERAL',"

                    FieldStr = FieldStr & "purchaseReturnBillGenerate='GENERAL',"

                    FieldStr = FieldStr & "ReceiptBillGenerate='GENERAL',"
                    FieldStr = FieldStr & "IssueBillGenerate='GENERAL'"


                    StrUpdate = "Update Product set " & FieldStr & " where Procode=" & Val(Trim(.Item("ProCode", i).Value & "")) & ""
                    HeadSQLCOMM.CommandText = StrUpdate
                    HeadSQLCOMM.ExecuteNonQuery()
                End If
            Next

        End With
        ' After products are in, each StockType takes its Metal_Code from the metal of a product
        ' whose ProductGroupcode equals its StockTypeCode. This works because the counter stage
        ' used one code for StockType, StockGroup and ProductGroup.
        HeadSQLCOMM.CommandText = "UpDate StockType Set Metal_Code=(Select top 1 Metal_Code from Metal where MetalCode=B.Metal) from StockType A,Product B where A.StockTypeCode=B.ProductGroupcode "
        HeadSQLCOMM.ExecuteNonQuery()
        ''''Subproduct 


        SQLADP = New SqlDataAdapter("Select * from SubProduct", Consor)
        ' The SubProduct stage follows the same pattern: look up by SubCode on TranCon, then
        ' insert or update through HeadSQLCOMM.
        SQLDS = New DataSet
        SQLADP.Fill(SQLDS, "UOMMASTER")
        Label2.Refresh()
        Label2.Text = "SubProduct DownLoad "
        Label2.Refresh()
        SkPrgBar.Visible = True
        SkPrgBar.Refresh()

        With DataProduct
            .DataSource = Nothing
            .DataSource = SQLDS.Tables("UOMMASTER")
            .Refresh()
            .Focus()
            SkPrgBar.Maximum = .Rows.Count + 1
            SkPrgBar.Value = 0
            SkPrgBar.Refresh()
            For i = 0 To .RowCount - 1
                SkPrgBar.Value = SkPrgBar.Value + 1
                SkPrgBar.Refresh()
                Label2.Text = "SubProduct DownLoad (" & i + 1 & ") of " & .Rows.Count
                Label2.Refresh()
                HeadSQLCOMM.Parameters.Clear()
                ' Both parameters replace the previous row's set after Clear. The short name keeps
                ' the same 50-character cut as in the Product stage.
                HeadSQLCOMM.Parameters.AddWithValue("@SubProName", UCase(Trim(.Item("SubProName", i).Value & "")))
                HeadSQLCOMM.Parameters.AddWithValue("@ShortName", UCase(Mid(Trim(.Item("ShortName", i).Value & ""), 1, 50)))
                BrSqlReader = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode =" & Val(Trim(.Item("SubCode", i).Value & "")), conset.TranCon)
                If BrSqlReader.Read = False Then
                    FieldStr = "SubProName,"
                    Fieldochoose = "@SubProName,"
                    FieldStr = FieldStr & "SubCode,"
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("SubCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "ProCode,"
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("ProCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "SubShName,"
                    Fieldochoose = Fieldochoose & "@ShortName,"


                    FieldStr = FieldStr & "Category,"
                    Fieldochoose = Fieldochoose & "'GST3P',"

                    FieldStr = FieldStr & "Taged,"
                    Fieldochoose = Fieldochoose & "'Y',"

                    FieldStr = FieldStr & "SubName,"
                    Fieldochoose = Fieldochoose & "'ORNAMENT',"

                    FieldStr = FieldStr & "Active"
                    Fieldochoose = Fieldochoose & "'Y'"
                    StrUpdate = "insert into SubProduct (" & FieldStr & ") values (" & Fieldochoose & ")"
                    HeadSQLCOMM.CommandText = StrUpdate
                    HeadSQLCOMM.ExecuteNonQuery()
                Else
                    FieldStr = "SubProName=@SubProName,"

                    FieldStr = FieldStr & "ProCode=" & Val(Trim(.Item("ProCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "SubShName=@ShortName,"

                    FieldStr = FieldStr & "Category='GST3P',"

                    FieldStr = FieldStr & "Taged='Y',"

                    FieldStr = FieldStr & "SubName='ORNAMENT',"

                    FieldStr = FieldStr & "Active='Y'"


                    StrUpdate = "UpDate SubProduct set " & FieldStr & " where SubCode=" & Val(Trim(.Item("SubCode", i).Value & "")) & ""
                    HeadSQLCOMM.CommandText = StrUpdate
                    HeadSQLCOMM.ExecuteNonQuery()
                End If

                ' A non-zero subproduct CtrCode moves its parent product to that group, overriding
                ' the Product stage value. If a product has subproducts with CtrCode 3 and then 4,
                ' it ends in group 4. A blank or zero CtrCode leaves the group as it is.
                If Val(Trim(.Item("CtrCode", i).Value & "")) <> 0 Then
                    StrUpdate = "UpDate Product set ProductGroupCode=" & Val(Trim(.Item("CtrCode", i).Value & "")) & " where ProCode=" & Val(Trim(.Item("ProCode", i).Value & "")) & ""
                    HeadSQLCOMM.CommandText = StrUpdate
                    HeadSQLCOMM.ExecuteNonQuery()
                End If

            Next

        End With

        ' The source table Size is loaded into the target table SizeMaster.
        SQLADP = New SqlDataAdapter("Select * from Size", Consor)
        SQLDS = New DataSet
        SQLADP.Fill(SQLDS, "UOMMASTER")
        Label2.Refresh()
        Label2.Text = "Size Master DownLoad "
        Label2.Refresh()
        SkPrgBar.Visible = True
        SkPrgBar.Refresh()

        With DataProduct
            .DataSource = Nothing
            .DataSource = SQLDS.Tables("UOMMASTER")
            .Refresh()
            .Focus()
            SkPrgBar.Maximum = .Rows.Count + 1
            SkPrgBar.Value = 0
            SkPrgBar.Refresh()
            For i = 0 To .RowCount - 1
                SkPrgBar.Value = SkPrgBar.Value + 1
                SkPrgBar.Refresh()
                Label2.Text = "Size Master DownLoad (" & i + 1 & ") of " & .Rows.Count
                Label2.Refresh()
                HeadSQLCOMM.Parameters.Clear()
                HeadSQLCOMM.Parameters.AddWithValue("@SizeName", UCase(Trim(.Item("SizeName", i).Value & "")))
                BrSqlReader = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.SizeMaster with (nolock) where SizeCode =" & Val(Trim(.Item("SizeCode", i).Value & "")), conset.TranCon)
                ' Sizes are only inserted. A SizeCode already present in SizeMaster is left
                ' unchanged, with no update branch.
                If BrSqlReader.Read = False Then
                    FieldStr = "SizeName,"
                    Fieldochoose = "@SizeName,"
                    FieldStr = FieldStr & "SizeCode,"
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("SizeCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "ProCode,"
                    Fieldochoose = Fieldochoose & Val(Trim(.Item("ProCode", i).Value & "")) & ","

                    FieldStr = FieldStr & "Active"
                    Fieldochoose = Fieldochoose & "'Y'"
                    StrUpdate = "insert into SizeMaster (" & FieldStr & ") values (" & Fieldochoose & ")"
                    HeadSQLCOMM.CommandText = StrUpdate
                    HeadSQLCOMM.ExecuteNonQuery()
                End If

            Next

        End With
EXIT1:
        ' A non-empty Err.Description means a statement failed. The message is shown and the work
        ' in the transaction is undone.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "ABC Warning")
            ' TSql is Nothing if the error happened before BeginTransaction, for example during
            ' the sysobjects checks, so there is nothing to roll back.
            If Not TSql Is Nothing Then TSql.Rollback()
            SkPrgBar.Visible = False
            Label2.Visible = False
            SkPrgBar.Refresh()
            Label2.Refresh()
        Else
            ' Commit is reached only with no error. By then TSql has been set, because every path
            ' that skips BeginTransaction goes through an error.
            TSql.Commit()
            SkPrgBar.Visible = False
            Label2.Visible = False
            SkPrgBar.Refresh()
            Label2.Refresh()
            MsgBox("UPDATE OVER")
        End If
        ' Each connection is closed only if it was created. The branch connection exists only when
        ' HeadOffice is False.
        If Not HeadConnection Is Nothing Then HeadConnection.Close()
        If Not BrConnection Is Nothing Then BrConnection.Close()
        Consor.Close()
    End Sub


    ''' <summary>
    ''' Builds TmpStr one key at a time instead of using the text box contents. Enter submits, digit
    ''' keys and other keys are mapped by fixed offsets, Backspace removes the last character, and
    ''' Shift and the arrow keys are ignored.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The text box is overwritten with the transformed string before ENT runs, so ENT
            ' compares the transformed form, not the typed characters.
            TxtOper_Pass.Text = TmpStr
            ENT()
            TmpStr = Nothing
        ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
            Dim KAS As String
            ' The top-row digit keys have KeyCodes 48 to 57 and get an offset of 186. Key 5,
            ' KeyCode 53, becomes Chr(239). KAS holds the number as text, and Chr converts it
            ' back.
            KAS = e.KeyCode + 138 + 48
            TmpStr = TmpStr & Chr(KAS)
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last character of TmpStr. When TmpStr is empty or Nothing, Len
            ' is 0 and nothing changes.
            If Len(TmpStr) > 0 Then TmpStr = Mid(TmpStr, 1, Len(TmpStr) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Any other key, including keypad digits with KeyCodes 96 to 105, gets an offset of
            ' 138. Keypad 1, KeyCode 97, becomes Chr(235), so it differs from the top-row 1.
            Dim KAS As String
            KAS = e.KeyCode + 138
            TmpStr = TmpStr & Chr(KAS)
        End If
    End Sub
    ''' <summary>
    ''' Checks the transformed password against the operator table. Only operators with AUser or
    ''' OperLevel set to 'Y' match. On success it stores Oper_code in upstaff and enables cmdStart,
    ''' which is how the import becomes available.
    ''' </summary>
    Private Sub ENT()
        upstaff = ""
        ' The password is passed as @OperPass. The stored operpass must be in the same transformed
        ' form that TxtOper_Pass_KeyDown produces.
        MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass and (isnull(AUser,'')='Y' or isnull(OperLevel,'')='Y') ", conset.MainCon)
        MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
        ' State 0 is Closed. Any other state closes the shared connection first so that Open does
        ' not fail on a connection that is already open.
        If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = True Then
            ' Appending "" makes a null Oper_code compare as empty, so upstaff becomes "" instead
            ' of DBNull.
            upstaff = IIf(MainForm.RSS.Item("Oper_code") & "" = "", "", MainForm.RSS.Item("Oper_code"))

            cmdStart.Enabled = True
            cmdStart.Focus()
        Else
            MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Smith")
            ' On failure the text box is cleared and cmdStart is disabled, so an earlier
            ' successful check does not leave the import enabled.
            TxtOper_Pass.Text = Nothing
            TxtOper_Pass.Focus()
            cmdStart.Enabled = False
        End If
    End Sub
    Private Sub TxtOper_Pass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.TextChanged
    End Sub

End Class
