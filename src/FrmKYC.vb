' Runs a customer KYC entry form against SQL Server. The Add, Edit, Delete and View buttons each
' set the mode fields ad and adfun (1 add, 2 edit, 3 delete, 4 view). Add and View also set g to 1
' and call allp, which clears every field and reloads the lookup lists through areacitycate.
' Delete does not remove the Customer row whose cuscode equals Ecuscode; it flags it inside a
' transaction on MainCon. Load fills the fixed choice lists and reads the picture folder. Exit and
' FormClosed both hand control back to MainForm through ViewSet.
Imports System.Data.SqlClient
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Filled at load from the PICTUREPATH parameter; CmdAdd_Click closes the form instead of
    ''' starting an add when this is blank.
    ''' </summary>
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Public WithEvents TxtAadharNo As System.Windows.Forms.TextBox
    Public WithEvents TxtGstNo As System.Windows.Forms.TextBox
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Mode code set by the command handlers alongside ad: 1 add, 2 edit, 3 delete, 4 view.
    ''' </summary>
    Dim adfun As Short
    ''' <summary>
    ''' Opened only by CmdDelete_Click on MainCon, and then committed or rolled back in its L0
    ''' block.
    ''' </summary>
    Dim TRANS As SqlTransaction

    ''' <summary>
    ''' Set to 1 by Add and View just before allp passes it to every areacitycate loader.
    ''' </summary>
    Public g As Short

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Pressing Enter (key code 13) blanks CboOccupation and moves focus to it.
    ''' </summary>
    Private Sub Combo4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = 13 Then
            CboOccupation.Text = Nothing
            CboOccupation.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Clears every entry field and hides cusflx. It also disables Edit and Delete so neither can
    ''' act on a blank record.
    ''' </summary>
    Private Sub empt()
        TxtName.Text = Nothing : CboSalutation.Text = Nothing : TxtSo.Text = Nothing : TxtCo.Text = Nothing : TxtDoorNo.Text = Nothing : TxtAddress1.Text = Nothing : TxtAddress2.Text = Nothing : TxtAddress3.Text = Nothing : TxtPincode.Text = Nothing : TxtPhone.Text = Nothing : TxtCellNo.Text = Nothing : TxtEmail.Text = Nothing
        TxtPanNo.Text = "" : CmdEdit.Enabled = False : CmdDelete.Enabled = False
        TxtKYCNo.Text = "" : TxtAge.Text = "" : TxtSpouseName.Text = "" : TxtChildrens.Text = "" : TxtGuardianName.Text = "" : TxtGuardianRelationShip.Text = "" : TxtWhatsappNo.Text = ""
        CboBankName.Text = "" : TxtBankAcNo.Text = "" : TxtIFSCCode.Text = "" : TxtGstNo.Text = "" : TxtAadharNo.Text = "" : CboDPBankName.Text = ""

        TxtDoorNoP.Text = Nothing : TxtAddress1P.Text = Nothing : TxtAddress2P.Text = Nothing : TxtAddress3P.Text = Nothing : TxtPincodeP.Text = Nothing : ChkSameAddress.Checked = False
        CboReligion.Text = "" : CboCaste.Text = "" : CboQualification.Text = "" : CboOccupation.Text = "" : TxtOthers.Text = "" : TxtEmployerName.Text = "" : CboDesignation.Text = "" : CboLocation.Text = "" : CboIDProofSubmited.Text = "" : TxtIDProofNo.Text = ""
        cusflx.Visible = False
    End Sub
    ''' <summary>
    ''' Full reset for an add or view session: clears the agent, runs empt, reloads the lookup lists
    ''' using g, rebuilds the ChildBirth columns, hides GBPersonal and ticks SMS by default.
    ''' </summary>
    Private Sub allp()
        cboAgent.Text = ""
        empt()
        areacitycate.area1(g)
        Call areacitycate.city1(g) : Call areacitycate.cate(g) : Call areacitycate.occupation(g) : Call areacitycate.religion(g) : Call areacitycate.bloodgroup(g) : Call areacitycate.Member(g)
        ' ListView.Clear removes columns as well as items, so repeated calls rebuild the same
        ' seven columns rather than appending more; the 1-pixel first column keeps the row number
        ' practically hidden.
        With ChildBirth
            .Clear()
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With

        GBPersonal.Visible = False
        chkSms.Checked = True

        CboSalutation.Focus()
    End Sub
    Public Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        ad = 1
        adfun = 1
        g = 1
        ' With no picture folder configured, the add is refused, VFrmKYC is reset and the form
        ' closes.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Customer Picture Path Set in Controls")
            VFrmKYC = False
            Me.Close()
            Exit Sub
        End If
        ' PictureBox.Load throws if lantalor.jpg is missing from SKCurDir.
        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
        chkBadDebts.Checked = False
        ' Each entry is its label padded to 100 characters by LSet, then a backtick and a code
        ' from 0 to 5, e.g. "CASH" plus 96 spaces plus "`1". The list is cleared first because
        ' Load adds the same six items.
        With cbowholesalerate
            .Items.Clear()
            .Items.Add(LSet("0", 100) & "`" & 0)
            .Items.Add(LSet("CASH", 100) & "`" & 1)
            .Items.Add(LSet("CREDIT", 100) & "`" & 2)
            .Items.Add(LSet("FUNCTION", 100) & "`" & 3)
            .Items.Add(LSet("STAFF", 100) & "`" & 4)
            .Items.Add(LSet("COMMISSION", 100) & "`" & 5)
            .Text = .Items(0)
        End With
        ChkCredit.Checked = False
        ' The four listed company codes get the city combos locked; every other code unlocks them,
        ' undoing any earlier lock.
        If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Or UCase(Trim(compcode)) = "SRR54" Then
            CboCity.Enabled = False
            CboCityP.Enabled = False
        Else
            CboCity.Enabled = True
            CboCityP.Enabled = True
        End If
        allp()
    End Sub
    ''' <summary>
    ''' Only switches the mode; Edit and Delete stay disabled until something re-enables them.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        adfun = 2
        ad = 2
        CmdEdit.Enabled = False : CmdDelete.Enabled = False
        CboSalutation.Focus()
    End Sub
    ''' <summary>
    ''' Ecuscode is the customer key that the delete update targets.
    ''' </summary>
    Dim cuscode As Double
    Dim ad As Integer
    ''' <summary>
    ''' Accumulates the SET clause of the delete update.
    ''' </summary>
    Dim StrColumn As String
    Dim Ecuscode As Double
    ''' <summary>
    ''' Soft delete: marks the row de='Y', stamps the date, time and staff code, and blanks
    ''' Transfered and BckUp.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox("DO YOU WANT CONFIRM DELETE", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Raman Warning Message") = MsgBoxResult.No Then Exit Sub
        StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
        StrColumn = StrColumn & "Transfered='',BckUp='',"
        ' Hour, Minute and Second are not zero-padded, so 9:05:07 is stored as "9:5:7".
        StrColumn = StrColumn & "detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        ' Val turns the user-code label into a number; non-numeric text gives 0.
        StrColumn = StrColumn & "destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
        StrColumn = StrColumn & "de='Y'"
        ' Any runtime error from here jumps to L0, where Err.Description decides between rollback
        ' and commit.
        On Error GoTo L0
        ' An open data reader on the connection would block the following commands, since
        ' SqlConnection allows one open reader unless multiple active result sets are enabled.
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        ' StrSql is created here and later reused with the update text and the transaction.
        MainForm.StrSql = New SqlCommand("Select * from code", MainCon)
        MainForm.RSS = SKDATA("select * from code", MainCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        TRANS = MainCon.BeginTransaction
        MainForm.StrSql.Transaction = TRANS
        MainForm.StrSql.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
        MainForm.StrSql.ExecuteNonQuery()
' Reached both by the error jump and by normal fall-through; an empty Err.Description means the
' update ran.
L0:
        If Trim(Err.Description) <> "" Then
            ' Rolls back only when the transaction exists and still has a connection; a finished
            ' transaction reports Connection as Nothing.
            MsgBox(Err.Description) : If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
        Else
            TRANS.Commit()
            MsgBox("Delete Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Raman")
            CmdEdit.Enabled = False : CmdDelete.Enabled = False
            CmdAdd.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Minimizes rather than closes, so VFrmKYC is left unchanged, unlike FormClosed.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdView.Click
        adfun = 4
        cusflx.Clear()
        ad = 4
        g = 1
        allp()
        TxtName.Focus()
    End Sub
    ''' <summary>
    ''' Runs every time the form gains focus, so for the three listed codes (SRR54 is not among
    ''' them) it re-hides the credit controls even after Load has shown them again for SUPERMARKET.
    ''' </summary>
    Private Sub FrmKyc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 768
        Me.KeyPreview = True
        If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Then
            CboCity.Enabled = False
            CboCityP.Enabled = False

            Label4.Visible = False
            chkBadDebts.Visible = False
            ChkCredit.Visible = False
            cbowholesalerate.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Restores the main window's picture and clears VFrmKYC so the form can be opened again.
    ''' </summary>
    Private Sub FrmKYC_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmKYC = False
        MainForm.ViewSet()

    End Sub

    Private Sub Customerform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    ''' <summary>
    ''' Sets the size, fills every fixed choice list and loads the picture folder that CmdAdd_Click
    ''' needs.
    ''' </summary>
    Private Sub Customerform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 768
        KeyPreview = True
        Me.cusflx.Visible = False
        CboCategory.Text = "CUSTOMER"
        ' These controls may be shown again a few lines below when StrProduct is SUPERMARKET; the
        ' Activated handler then hides them again for these codes.
        If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Then
            CboCity.Enabled = False
            CboCityP.Enabled = False

            Label4.Visible = False
            chkBadDebts.Visible = False
            ChkCredit.Visible = False
            cbowholesalerate.Visible = False

        End If

        ' No Items.Clear here, unlike CmdAdd_Click, which clears before re-adding the same six
        ' entries.
        With cbowholesalerate
            .Items.Add(LSet("0", 100) & "`" & 0)
            .Items.Add(LSet("CASH", 100) & "`" & 1)
            .Items.Add(LSet("CREDIT", 100) & "`" & 2)
            .Items.Add(LSet("FUNCTION", 100) & "`" & 3)
            .Items.Add(LSet("STAFF", 100) & "`" & 4)
            .Items.Add(LSet("COMMISSION", 100) & "`" & 5)
            .Text = .Items(0)
        End With
        With ChildBirth
            .Clear()
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With

        With Me.GBPersonal
            .Top = 79
            .Left = 275
            .Height = 435
            .Width = 332
        End With
        With CboSalutation
            .Items.Clear()
            .Items.Add("Mr")
            .Items.Add("Mrs")
            .Items.Add("M/s")
            .Items.Add("Miss")
            .Items.Add("Dr")
            .Items.Add("Master")
            .Items.Add("Baby")
            .Items.Add("Mr/Mrs")
            ' The empty entry lets the user pick a blank salutation.
            .Items.Add("")
        End With
        If StrProduct = "SUPERMARKET" Then
            cbowholesalerate.Visible = True
            ChkCredit.Visible = True
        End If
        With CboGender
            .Items.Clear()
            .Items.Add("MALE")
            .Items.Add("FEMALE")
            ' Defaults chosen below: MALE, senior citizen NO, minor NO, marital status SINGLE.
            .Text = .Items(0)
        End With
        With CboSeniorCitizen
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            .Text = .Items(1)
        End With
        With CboMinor
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            .Text = .Items(1)
        End With
        With CboMaritalStatus
            .Items.Clear()
            .Items.Add("MARRIED")
            .Items.Add("SINGLE")
            .Text = .Items(1)
        End With
        With CboAnnualIncome
            .Items.Clear()
            .Items.Add("Below 50,000")
            .Items.Add("50,000 to 1.5 Lakhs")
            .Items.Add("1.5 Lakhs to 3 Lakhs")
            .Items.Add("3 Lakhs to 5 Lakhs")
            .Items.Add("Above 5 Lakhs")
        End With
        With CboQualification
            .Items.Clear()
            .Items.Add("SCHOOL")
            .Items.Add("GRADUATE")
            .Items.Add("POST GRADUATE")
            .Items.Add("PROFESSIONAL")
            .Items.Add("OTHERS")
        End With
        With CboCaste
            .Items.Clear()
            .Items.Add("GENERAL")
            .Items.Add("OBC")
            .Items.Add("SC")
            .Items.Add("ST")
            .Items.Add("OTHERS")
        End With
        With CboReligion
            .Items.Clear()
            .Items.Add("CHRISTIAN")
            .Items.Add("HINDU")
            .Items.Add("MUSLIM")
            .Items.Add("SIKH")
            .Items.Add("OTHERS")
        End With
        With CboIDProofSubmited
            .Items.Clear()
            .Items.Add("PASSPORT")
            .Items.Add("PAN CARD")
            .Items.Add("VOTERS ID")
            .Items.Add("DRIVING LICENSE")
            .Items.Add("UID (AADHAR) CARD")
            .Items.Add("RATION CARD")
            .Items.Add("OTHERS")
        End With

        With CboOccupations
            .Items.Clear()
            .Items.Add("BUSINESS")
            .Items.Add("SELF EMPLOYED")
            .Items.Add("RETIRED PERSON")
            .Items.Add("CONTRACT WORKS")
            .Items.Add("AGRICULTURE / RELATED ACTIVITIES")
            .Items.Add("SMALL SCALE INDUSTRIES")
            .Items.Add("TRANSPORT OPERATORS")
            .Items.Add("PROFESSIONAL")
            .Items.Add("RENTAL TRADERS")
            .Items.Add("HOUSE WIFE")
            .Items.Add("STUDENT")
            .Items.Add("SALARIED")
            .Items.Add("OTHERS")
        End With


        With CboSalaryType
            .Items.Clear()
            .Items.Add("PRIVATE SECTOR")
            .Items.Add("PUBLIC SECTOR")
            .Items.Add("GOVERNMENT")
            .Items.Add("OTHERS")
        End With
        ' Reads the picture folder from the parameter store; an empty result later blocks adds.
        TxtPictPath.Text = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")

    End Sub


End Class
