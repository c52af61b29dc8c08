' Two update routines put new OBVITO.Exe and SKDATASETUP.Exe files in the program folder, a logout
' routine records the exit and releases the operator before ending the process, and the rest are
' menu handlers that open master, sales and account screens. LinkLabel2 first downloads two
' archives into a share folder and unpacks them there. LinkLabel1 skips that and uses whatever
' executables already sit in the share. Both then run the same back-up, swap and re-login steps.
' The share comes from the DOWNLOADFROM setting, and DOWNLOADFROM1 is used when the first has no
' Jewellers.Txt.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Downloads fresh OBVITO and SKDATASETUP archives into the share folder, unpacks them there,
    ''' swaps the two executables in SKCurDir and then asks for a new login. Any exception from the
    ''' download, extraction or file steps lands in the single Catch, which shows it and hides the
    ''' status label.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Dim BackUpLoc As String
            Dim FFile As String
            Dim InsFile As String
            Dim InsDATFile As String
            Dim InsDBTFile As String
            Dim DownLoadFile As String
            Dim RFile As String
            Dim UPDFile As String
            Dim OutFile As String
            Dim OutDatFile As String
            Dim OutDbtFile As String
            Dim AppPath As String
            Dim DataDBLoc As String
            Dim DownLoadFrom As String
            Dim DownLoadFrom1 As String
            Dim SERVERLOC As String
            Dim CheckExists As String
            Dim DownLoadURL As String

            ' Refresh paints the label at once. The handler runs on the UI thread and blocks
            ' through downloads and copies, so without Refresh the text would not appear until the
            ' end.
            LblProcess.Visible = True
            LblProcess.Text = "Processing Please Wait..."
            LblProcess.Refresh()

            DownLoadFrom = Trim(conset.SKPARAMCONTROL("DOWNLOADFROM", "ParamText"))
            SERVERLOC = DownLoadFrom

            DownLoadFrom1 = Trim(conset.SKPARAMCONTROL("DOWNLOADFROM1", "ParamText"))
            ' With both settings blank there is nowhere to look, so the routine stops before
            ' touching any file.
            If Trim(DownLoadFrom) = "" And Trim(DownLoadFrom1) = "" Then
                MsgBox("Param Control Not Set for DownLoadFrom")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If

            ' For example, if DOWNLOADFROM names a folder without Jewellers.Txt and DOWNLOADFROM1
            ' names one that has it, the second folder becomes DownLoadFrom. If neither folder has
            ' the file, the routine exits.
            If Not System.IO.File.Exists(DownLoadFrom & "\Jewellers.Txt") Then
                If Trim(DownLoadFrom1) = "" Then
                    MsgBox("File Not Found " & DownLoadFrom & "\Jewellers.Txt")
                    LblProcess.Visible = False
                    LblProcess.Text = ""
                    LblProcess.Refresh()
                    Exit Sub
                Else
                    If Not System.IO.File.Exists(DownLoadFrom1 & "\Jewellers.Txt") Then
                        MsgBox("File Not Found " & DownLoadFrom1 & "\Jewellers.Txt")
                        LblProcess.Visible = False
                        LblProcess.Text = ""
                        LblProcess.Refresh()
                        Exit Sub
                    Else
                        DownLoadFrom = DownLoadFrom1
                    End If
                End If
            End If

            AppPath = DownLoadFrom

            ' The extractor must sit in the chosen share folder. This check runs before anything
            ' is deleted or downloaded.
            If Not System.IO.File.Exists(DownLoadFrom & "\WinRAR.exe") Then
                MsgBox(DownLoadFrom & "\WinRAR.exe File Not Found")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If

            ' Leftover archives are removed first because DownloadFile called without an overwrite
            ' flag throws when the target file already exists.
            If System.IO.File.Exists(DownLoadFrom & "\SKDataSetUp.rar") Then
                System.IO.File.Delete(DownLoadFrom & "\SKDataSetUp.rar")
            End If
            If System.IO.File.Exists(DownLoadFrom & "\OBVITO.rar") Then
                System.IO.File.Delete(DownLoadFrom & "\OBVITO.rar")
            End If

            FFile = DownLoadFrom

            DownLoadURL = "https://www.updates.example/img/SKDATASETUP.rar"
            DownLoadFile = "SKDATASETUP.rar"
            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing SKDataSetUP DownLoad..."
            LblProcess.Refresh()
            ' DownloadFile blocks until the file is fully written and throws on a network or write
            ' failure, which skips every later step.
            My.Computer.Network.DownloadFile(DownLoadURL, DownLoadFrom & "\" & DownLoadFile)

            DownLoadURL = "https://www.updates.example/img/OBVITO.rar"
            DownLoadFile = "OBVITO.rar"
            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing OBVITO DownLoad..."
            LblProcess.Refresh()
            My.Computer.Network.DownloadFile(DownLoadURL, DownLoadFrom & "\" & DownLoadFile)

            ' DownLoadFile still holds OBVITO.rar here, so only that archive is unpacked now. The
            ' last quoted argument makes the share folder the destination. The True wait flag
            ' holds the handler until extraction ends, so the existence check below sees the new
            ' file.
            Shell("""" & DownLoadFrom & "\WinRaR.exe"" x """ & DownLoadFrom & "\" & DownLoadFile & """ """ & DownLoadFrom & "\""", vbNormalFocus, True)

            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing OBVITO Copy..."
            LblProcess.Refresh()

            ' SKCurDir is the folder captured at load, so the swap replaces files beside the
            ' running program, not in the share.
            OutFile = SKCurDir & "\OldOBVITO.Exe"
            FFile = SKCurDir & "\OBVITO.Exe"
            InsFile = SKCurDir & "\OBVITO1.Exe"
            InsDBTFile = SKCurDir & "\OBVITO2.Exe"

            ' DownLoadFrom now holds the full path of the new executable. It is reset from AppPath
            ' before the second archive.
            DownLoadFrom = DownLoadFrom & "\OBVITO.Exe"

            If Not System.IO.File.Exists(DownLoadFrom) Then
                MsgBox("No File Found " & DownLoadFrom)
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            ' Leftovers from an earlier run are deleted because File.Move below throws when its
            ' destination already exists.
            If System.IO.File.Exists(OutFile) Then
                System.IO.File.Delete(OutFile)
            End If
            If System.IO.File.Exists(InsFile) Then
                System.IO.File.Delete(InsFile)
            End If
            If System.IO.File.Exists(InsDBTFile) Then
                System.IO.File.Delete(InsDBTFile)
            End If
            ' Order matters: OldOBVITO.Exe keeps a backup copy, the new build is staged as
            ' OBVITO1.Exe, the current file is moved to OBVITO2.Exe to free its name, and only
            ' then is the staged copy placed under the original name. If OBVITO.Exe is missing,
            ' the first Copy throws and nothing changes. If the last Copy fails, the old build
            ' remains as OldOBVITO.Exe and OBVITO2.Exe.
            System.IO.File.Copy(FFile, OutFile, True)
            System.IO.File.Copy(DownLoadFrom, InsFile, True)
            System.IO.File.Move(FFile, InsDBTFile)
            System.IO.File.Copy(InsFile, FFile)

            DownLoadFile = "SKDATASETUP.rar"
            ' AppPath still holds the share folder chosen above, which undoes the per-file path
            ' set for OBVITO.
            DownLoadFrom = AppPath

            ' The archive name is written out here, so this command does not depend on
            ' DownLoadFile.
            Shell("""" & DownLoadFrom & "\WinRaR.exe"" x """ & DownLoadFrom & "\SKDATASETUP.rar"" """ & DownLoadFrom & "\""", vbNormalFocus, True)

            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing SKDataSetUP Copy..."
            LblProcess.Refresh()

            OutFile = SKCurDir & "\OldSKDATASETUP.Exe"
            FFile = SKCurDir & "\SKDATASETUP.Exe"
            InsFile = SKCurDir & "\SKDATASETUP1.Exe"
            InsDBTFile = SKCurDir & "\SKDATASETUP2.Exe"

            DownLoadFrom = DownLoadFrom & "\SKDATASETUP.Exe"

            ' Unlike the OBVITO check, this message leaves out the path that was looked for.
            If Not System.IO.File.Exists(DownLoadFrom) Then
                MsgBox("No File Found")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            If System.IO.File.Exists(OutFile) Then
                System.IO.File.Delete(OutFile)
            End If
            If System.IO.File.Exists(InsFile) Then
                System.IO.File.Delete(InsFile)
            End If
            If System.IO.File.Exists(InsDBTFile) Then
                System.IO.File.Delete(InsDBTFile)
            End If
            ' These are the same four swap steps in the same order as for OBVITO, using the
            ' SKDATASETUP names.
            System.IO.File.Copy(FFile, OutFile, True)
            System.IO.File.Copy(DownLoadFrom, InsFile, True)
            System.IO.File.Move(FFile, InsDBTFile)
            System.IO.File.Copy(InsFile, FFile)

            MsgBox("UpDate Success Kindly Re Login")

            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()

            ' Runs the same handler as the MnuLogin item, passing the link's event args, so the
            ' user signs in again after both files are in place.
            MnuLogin_Click(MnuLogin, e)

        Catch ex As Exception
            ' ToString shows the exception type, message and stack trace. Files already replaced
            ' before the failure stay replaced.
            MsgBox(ex.ToString)
            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same folder selection and two-file swap as LinkLabel2, with no download or
    ''' extraction. OBVITO.Exe and SKDATASETUP.Exe must already be unpacked in the share folder.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Dim BackUpLoc As String
            Dim FFile As String
            Dim InsFile As String
            Dim InsDATFile As String
            Dim InsDBTFile As String
            Dim DownLoadFile As String
            Dim RFile As String
            Dim UPDFile As String
            Dim OutFile As String
            Dim OutDatFile As String
            Dim OutDbtFile As String
            Dim DataDBLoc As String
            Dim DownLoadFrom As String
            Dim DownLoadFrom1 As String
            Dim SERVERLOC As String
            Dim CheckExists As String
            Dim DownLoadURL As String

            Dim AppPath As String

            LblProcess.Visible = True
            LblProcess.Text = "Processing Please Wait..."
            LblProcess.Refresh()

            DownLoadFrom = Trim(conset.SKPARAMCONTROL("DOWNLOADFROM", "ParamText"))
            SERVERLOC = DownLoadFrom

            DownLoadFrom1 = Trim(conset.SKPARAMCONTROL("DOWNLOADFROM1", "ParamText"))
            If Trim(DownLoadFrom) = "" And Trim(DownLoadFrom1) = "" Then
                MsgBox("Param Control Not Set for DownLoadFrom")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If

            ' With DOWNLOADFROM empty, this checks \Jewellers.Txt at the root of the current
            ' drive. DOWNLOADFROM1 is used only when that file is absent.
            If Not System.IO.File.Exists(DownLoadFrom & "\Jewellers.Txt") Then
                If Trim(DownLoadFrom1) = "" Then
                    MsgBox("File Not Found " & DownLoadFrom & "\Jewellers.Txt")
                    LblProcess.Visible = False
                    LblProcess.Text = ""
                    LblProcess.Refresh()
                    Exit Sub
                Else
                    If Not System.IO.File.Exists(DownLoadFrom1 & "\Jewellers.Txt") Then
                        MsgBox("File Not Found " & DownLoadFrom1 & "\Jewellers.Txt")
                        LblProcess.Visible = False
                        LblProcess.Text = ""
                        LblProcess.Refresh()
                        Exit Sub
                    Else
                        DownLoadFrom = DownLoadFrom1
                    End If
                End If
            End If

            AppPath = DownLoadFrom

            DownLoadFile = "SKDATASETUP.rar"

            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing OBVITO Copy..."
            LblProcess.Refresh()

            OutFile = SKCurDir & "\OldOBVITO.Exe"
            FFile = SKCurDir & "\OBVITO.Exe"
            InsFile = SKCurDir & "\OBVITO1.Exe"
            InsDBTFile = SKCurDir & "\OBVITO2.Exe"

            ' The executables are taken from the share as they stand, with no check that they are
            ' newer than the installed ones.
            DownLoadFrom = DownLoadFrom & "\OBVITO.Exe"

            If Not System.IO.File.Exists(DownLoadFrom) Then
                MsgBox("No File Found " & DownLoadFrom)
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            If System.IO.File.Exists(OutFile) Then
                System.IO.File.Delete(OutFile)
            End If
            If System.IO.File.Exists(InsFile) Then
                System.IO.File.Delete(InsFile)
            End If
            If System.IO.File.Exists(InsDBTFile) Then
                System.IO.File.Delete(InsDBTFile)
            End If
            ' The backup, staging, move and final copy keep the same order and failure behaviour
            ' as in LinkLabel2.
            System.IO.File.Copy(FFile, OutFile, True)

            System.IO.File.Copy(DownLoadFrom, InsFile, True)
            System.IO.File.Move(FFile, InsDBTFile)
            System.IO.File.Copy(InsFile, FFile)



            DownLoadFile = "SKDATASETUP.rar"

            DownLoadFrom = AppPath

            LblProcess.Text = ""
            LblProcess.Refresh()
            LblProcess.Text = "Processing SKDataSetUP Copy..."
            LblProcess.Refresh()

            OutFile = SKCurDir & "\OldSKDATASETUP.Exe"
            FFile = SKCurDir & "\SKDATASETUP.Exe"
            InsFile = SKCurDir & "\SKDATASETUP1.Exe"
            InsDBTFile = SKCurDir & "\SKDATASETUP2.Exe"

            ' DownLoadFrom was reset from AppPath just above, so this path points into the share
            ' folder, not inside the OBVITO path.
            DownLoadFrom = DownLoadFrom & "\SKDATASETUP.Exe"

            If Not System.IO.File.Exists(DownLoadFrom) Then
                MsgBox("No File Found")
                LblProcess.Visible = False
                LblProcess.Text = ""
                LblProcess.Refresh()
                Exit Sub
            End If
            If System.IO.File.Exists(OutFile) Then
                System.IO.File.Delete(OutFile)
            End If
            If System.IO.File.Exists(InsFile) Then
                System.IO.File.Delete(InsFile)
            End If
            If System.IO.File.Exists(InsDBTFile) Then
                System.IO.File.Delete(InsDBTFile)
            End If
            System.IO.File.Copy(FFile, OutFile, True)
            System.IO.File.Copy(DownLoadFrom, InsFile, True)
            System.IO.File.Move(FFile, InsDBTFile)
            System.IO.File.Copy(InsFile, FFile)

            MsgBox("UpDate Success Kindly Re Login")


            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()

            ' As in LinkLabel2, the login handler runs only after both swaps have succeeded.
            MnuLogin_Click(MnuLogin, e)

        Catch ex As Exception
            MsgBox(ex.ToString)
            LblProcess.Visible = False
            LblProcess.Text = ""
            LblProcess.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Logs the operator out, if one is signed in, and then ends the whole process with End, which
    ''' does not raise FormClosing or its confirmation.
    ''' </summary>
    Sub MnuEXIT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEXIT.Click
        BootYN = False
        ' Val of empty or non-numeric text is 0, so with no user code both writes are skipped and
        ' the program ends at once.
        If Val(lblUserCode.Text) <> 0 Then
            ' Names and Node_ID have their quotes doubled. ServerDate comes from
            ' conset.ServerDate, while UpDated and UpTime come from the local clock. UpTime has no
            ' zero padding, so 9 h 5 min 3 s is stored as 9:5:3. Remarks is LOGOUT followed
            ' directly by the release stamp, with no separator.
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(lblUserName.Text), "'", "''") & "'," & Val(lblUserCode.Text) & ",'" & Format(conset.ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(Trim(conset.Node_ID), "'", "''") & "','O','LOGOUT" & Replace(Trim(conset.TimeCaption), "'", "''") & "')", conset.MainCon) Then
                ' Lok is cleared only after the log row is written. If either write fails, the
                ' handler returns without ending, so the user can retry. A retry after a failed
                ' update writes a second log row.
                If Not SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(lblUserCode.Text), conset.MainCon) Then
                    MsgBox("LogOut Failure Kindly Retry")
                    Exit Sub
                End If
            Else
                MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        End If
        End
    End Sub

    ''' <summary>
    ''' A Sub declared without an access keyword in a class is Public, as are the other handlers
    ''' below.
    ''' </summary>
    Sub MnuEstimate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEstimate.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmEstimate.Visible = False Then
            FrmEstimate.Show()
        Else
            FrmEstimate.WindowState = FormWindowState.Normal
            FrmEstimate.BringToFront()
        End If
    End Sub

    Sub MnuMetal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMetal.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmMetal.Visible = False Then
            FrmMetal.Show()
        Else
            FrmMetal.WindowState = FormWindowState.Normal
            FrmMetal.BringToFront()
        End If
    End Sub

    Sub MnuKarat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuKarat.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmKarat.Visible = False Then
            FrmKarat.Show()
        Else
            FrmKarat.WindowState = FormWindowState.Normal
            FrmKarat.BringToFront()
        End If
    End Sub

    Sub MnuStockType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuStockType.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStockType.Visible = False Then
            FrmStockType.Show()
        Else
            FrmStockType.WindowState = FormWindowState.Normal
            FrmStockType.BringToFront()
        End If
    End Sub

    Sub MnuStockGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuStockGroup.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStockGroup.Visible = False Then
            FrmStockGroup.Show()
        Else
            FrmStockGroup.WindowState = FormWindowState.Normal
            FrmStockGroup.BringToFront()
        End If
    End Sub

    Sub MnuProductGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuProductGroup.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmProductGroup.Visible = False Then
            FrmProductGroup.Show()
        Else
            FrmProductGroup.WindowState = FormWindowState.Normal
            FrmProductGroup.BringToFront()
        End If
    End Sub

    Sub MnuProductSubGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuProductSubGroup.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmProductSubGroup.Visible = False Then
            FrmProductSubGroup.Show()
        Else
            FrmProductSubGroup.WindowState = FormWindowState.Normal
            FrmProductSubGroup.BringToFront()
        End If
    End Sub

    Sub MnuProduct_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuProduct.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmProduct.Visible = False Then
            FrmProduct.Show()
        Else
            FrmProduct.WindowState = FormWindowState.Normal
            FrmProduct.BringToFront()
        End If
    End Sub

    Sub MnuListOfInventory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuListOfInventory.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmListOfInventory.Visible = False Then
            FrmListOfInventory.Show()
        Else
            FrmListOfInventory.WindowState = FormWindowState.Normal
            FrmListOfInventory.BringToFront()
        End If
    End Sub

    Sub MnuSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSize.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSize.Visible = False Then
            FrmSize.Show()
        Else
            FrmSize.WindowState = FormWindowState.Normal
            FrmSize.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' VB names are case-insensitive, so the lower-case frm prefix still reaches the same default
    ''' instance.
    ''' </summary>
    Sub MnuDiamondStoneRateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDiamondStoneRateMaster.Click
        Picture1.Visible = False
        VISIBLES()
        If frmDiamondStoneRateMaster.Visible = False Then
            frmDiamondStoneRateMaster.Show()
        Else
            frmDiamondStoneRateMaster.WindowState = FormWindowState.Normal
            frmDiamondStoneRateMaster.BringToFront()
        End If
    End Sub

    Sub MnuConversion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuConversion.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmConversion.Visible = False Then
            FrmConversion.Show()
        Else
            FrmConversion.WindowState = FormWindowState.Normal
            FrmConversion.BringToFront()
        End If
    End Sub

    Sub MnuMarketRateSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMarketRateSettings.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmMarketRate.Visible = False Then
            FrmMarketRate.Show()
        Else
            FrmMarketRate.WindowState = FormWindowState.Normal
            FrmMarketRate.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' If VersionCheck returns False, nothing opens and Picture1 keeps its current visibility.
    ''' </summary>
    Sub MnuSales_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSales.Click
        If VersionCheck(compcode) = False Then
            Exit Sub
        End If
        Picture1.Visible = False
        VISIBLES()
        ' Only company code SRRC9, trimmed and upper-cased, gets FrmDeaSales. Every other code
        ' gets FrmSales.
        If UCase(Trim(compcode)) = "SRRC9" Then
            If FrmDeaSales.Visible = False Then
                FrmDeaSales.Show()
            Else
                FrmDeaSales.WindowState = FormWindowState.Normal
                FrmDeaSales.BringToFront()
            End If
        Else
            If FrmSales.Visible = False Then
                FrmSales.Show()
            Else
                FrmSales.WindowState = FormWindowState.Normal
                FrmSales.BringToFront()
            End If
            ' Set after Show on every click, so any value the form set while loading is replaced,
            ' and a raised window also returns to SALES. Nothing is set for FrmDeaSales.
            FrmSales.CboOnlineType.Text = "SALES"
        End If
    End Sub

    ''' <summary>
    ''' The cash menu opens FrmReceipts, and the bank menu below opens FrmPayments.
    ''' </summary>
    Sub MnuCashReceiptsPayments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCashReceiptsPayments.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmReceipts.Visible = False Then
            FrmReceipts.Show()
        Else
            FrmReceipts.WindowState = FormWindowState.Normal
            FrmReceipts.BringToFront()
        End If
    End Sub

    Sub MnuBankReceiptsPayments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuBankReceiptsPayments.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmPayments.Visible = False Then
            FrmPayments.Show()
        Else
            FrmPayments.WindowState = FormWindowState.Normal
            FrmPayments.BringToFront()
        End If
    End Sub

    Sub MnuJournal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuJournal.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmJournal.Visible = False Then
            FrmJournal.Show()
        Else
            FrmJournal.WindowState = FormWindowState.Normal
            FrmJournal.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' MnuLedger opens FrmAcHeadMaster.
    ''' </summary>
    Sub MnuLedger_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuLedger.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmAcHeadMaster.Visible = False Then
            FrmAcHeadMaster.Show()
        Else
            FrmAcHeadMaster.WindowState = FormWindowState.Normal
            FrmAcHeadMaster.BringToFront()
        End If
    End Sub

    Sub MnuSmithReceipt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSmithReceipt.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithReceipt.Visible = False Then
            FrmSmithReceipt.Show()
        Else
            FrmSmithReceipt.WindowState = FormWindowState.Normal
            FrmSmithReceipt.BringToFront()
        End If

        ' The four counts are read on every click for the current user code and assigned after
        ' Show, so they are refreshed even when the form was already open. Val turns a blank
        ' result into 0.
        FrmSmithReceipt.AddCnt = Val(SKAllowCnt("MnuSmithReceipt", Val(lblUserCode.Text), "AddCnt"))
        FrmSmithReceipt.EditCnt = Val(SKAllowCnt("MnuSmithReceipt", Val(lblUserCode.Text), "EditCnt"))
        FrmSmithReceipt.DeleteCnt = Val(SKAllowCnt("MnuSmithReceipt", Val(lblUserCode.Text), "DeleteCnt"))
        FrmSmithReceipt.ViewCnt = Val(SKAllowCnt("MnuSmithReceipt", Val(lblUserCode.Text), "ViewCnt"))
    End Sub

    Sub MnuCashCounterDetail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCashCounterDetail.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCashCounterDetail.Visible = False Then
            FrmCashCounterDetail.Show()
        Else
            FrmCashCounterDetail.WindowState = FormWindowState.Normal
            FrmCashCounterDetail.BringToFront()
        End If
    End Sub

    Sub MnuCashCounterSummary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCashCounterSummary.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCashCounterSummary.Visible = False Then
            FrmCashCounterSummary.Show()
        Else
            FrmCashCounterSummary.WindowState = FormWindowState.Normal
            FrmCashCounterSummary.BringToFront()
        End If
    End Sub

    Sub MnuCashTransfer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuCashTransfer.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmCashTransfer.Visible = False Then
            FrmCashTransfer.Show()
        Else
            FrmCashTransfer.WindowState = FormWindowState.Normal
            FrmCashTransfer.BringToFront()
        End If
    End Sub

End Class
