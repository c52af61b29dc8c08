Imports System.Data.SqlClient
' The layout's header (attribute, components): the attribute
' makes the compiler's constructor call InitializeComponent, as the branch receipt's does.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblProcessing As System.Windows.Forms.Label

    ' The receiving company and branch, the sending company, as the branch receipt keeps them.
    Private StkCompCode As String
    Private StkBranch As Integer
    Private TransferCompCode As String
    Dim CompanyCode As String
    Dim r As Integer
    Dim DataFind As Boolean
    Dim EntMode As Integer

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Enter on the receipt type offers this installation's branches as receivers (the
    ''' MULTYBRANCHCODE list, or the default branch), as the branch receipt does.
    ''' </summary>
    Private Sub cboOnlineType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboOnlineType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(cboOnlineType.Text) = "" Then MsgBox("Invalid Receipt Type") : Exit Sub
            If Trim(CboToBranch.Text) = "" Then
                CboToBranch_KeyDown(CboToBranch, New KeyEventArgs(Keys.F1))
                If CboToBranch.Items.Count > 0 Then CboToBranch.Text = CboToBranch.Items(0)
            End If
            CboToBranch.Focus()
        End If
    End Sub

    ''' <summary>Enter offers every other active branch as the sender; F1 lists the receivers.</summary>
    Private Sub CboToBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboToBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Selection") : Exit Sub
            CboBranch_KeyDown(CboBranch, New KeyEventArgs(Keys.F1))
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Codes As New List(Of Object)
            Dim InList As String = SKInList(Codes, "B", Array.ConvertAll(Split(IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))), ","), Function(B) Val(B)))
            CboToBranch = SKFillCombo1(CboToBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where BranchCode in(" & InList & ") ", MainCon, "", 1, Codes.ToArray)
        End If
    End Sub

    ''' <summary>Enter goes on to the party filter; F1 lists the sending branches.</summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Selection") : Exit Sub
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Codes As New List(Of Object) From {"@ToBranch", Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1)))}
            Dim InList As String = SKInList(Codes, "B", Array.ConvertAll(Split(IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))), ","), Function(B) Val(B)))
            CboBranch = SKFillCombo1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where isnull(Active,'') <>'N' and  " _
                            & "BRANCHCODE NOT IN(@ToBranch) and BranchCode not in(" & InList & ") ORDER BY NAME", MainCon, "", 1, Codes.ToArray)
        End If
    End Sub
End Class
