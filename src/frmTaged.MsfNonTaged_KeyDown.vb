' Handles keys on the non-tagged grid. Escape hides the grid. Delete validates the selected row,
' checks the user and asks for confirmation, then opens connections on MainStr and TranStr and
' reads the Bcontrol row. It starts a transaction on each connection and flags matching rows in
' NonTaged and NonTagStone as deleted. Success and failure both end at ErrHandler, which uses
' Err.Description to tell them apart. It then commits or rolls back both transactions, and on
' success reloads the form through CmdAdd_Click and CboLot_KeyDown.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.Sql
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

#Region "Local Varible Declaration"
#End Region

#Region "NonTaged"

    Private Sub MsfNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfNonTaged.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfNonTaged.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then
            With MsfNonTaged
                ' Appending "" turns a null cell into an empty string, and Val gives 0 for blank
                ' or non-numeric text, so a row missing any key value is rejected before any
                ' connection opens.
                If (Trim(.Item(.Row, "TagID") & "") = "" Or Val(.Item(.Row, "RefNo") & "") = 0 _
                Or Val(.Item(.Row, "LotNo") & "") = 0 Or Val(.Item(.Row, "Branch") & "") = 0 _
                Or Val(.Item(.Row, "SubCode") & "") = 0 Or Trim(.Item(.Row, "PlusDate") & "") = "") Then
                    MsgBox("Invalid Data")
                    Exit Sub
                End If
                Dim Con As SqlConnection
                Dim Trans As SqlTransaction
                Dim cmd As SqlCommand
                Dim Dr As SqlDataReader
                Dim Parameter As String
                Dim KK As Integer

                Dim Tcon As SqlConnection
                Dim Ttrans As SqlTransaction

                Dim bcmd As SqlCommand
                Dim BDr As SqlDataReader
                Dim BSTR As String
                Dim Unit As Double

                KK = 0

                Parameter = ""
                CompanyCode = ""
                If Val(lblUserCode.Text) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                SkCon = MsgBox("Do You Want Delete Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.ARUN")
                ' 6 is the Yes result of a YesNo message box; any other answer leaves without
                ' touching the database.
                If SkCon = 6 Then
                    Dim Vflag As Integer
                    ' Vflag stays 0 until both transactions exist, so an error while connecting or
                    ' reading Bcontrol skips the rollbacks of transactions that were never
                    ' started.
                    Vflag = 0
                    On Error GoTo ErrHandler


                    BSTR = ""
                    Con = New SqlConnection(MainStr)
                    Tcon = New SqlConnection(TranStr)
                    Con.Open()
                    Tcon.Open()


                    cmd = New SqlCommand("Select * from sysobjects", Con)
                    Dr = cmd.ExecuteReader
                    If Not Dr.IsClosed Then Dr.Close()

                    bcmd = New SqlCommand("select * from Bcontrol", Tcon)
                    BDr = bcmd.ExecuteReader
                    ' Only the first Bcontrol row is read. If its RefNo is 41, Unit becomes 42; a
                    ' null RefNo or an empty table leaves Unit at 1. A null YearControl gives an
                    ' empty BSTR.
                    Unit = 1
                    If BDr.Read Then
                        BSTR = IIf(BDr("YearControl") & "" = "", "", BDr("YearControl"))
                        If BDr("RefNo") Is DBNull.Value Then

                        Else
                            Unit = BDr("RefNo") + 1
                        End If
                    End If
                    If Not BDr.IsClosed Then BDr.Close()

                    Trans = Con.BeginTransaction
                    Ttrans = Tcon.BeginTransaction
                    Vflag = 1

                    cmd.Transaction = Trans
                    bcmd.Transaction = Ttrans
                    cmd.CommandText = ""

                    ' TagId and RDate are sent as parameters, with RDate as
                    ' day/abbreviated-month/year text. The numeric keys are built into the SQL
                    ' from Val results, so a cell holding 12abc matches RefNo 12.
                    bcmd.Parameters.AddWithValue("@TagId", Trim(.Item(.Row, "TagID") & ""))
                    bcmd.Parameters.AddWithValue("@RDate", Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))

                    ' The row is not removed: it is flagged De='Y' and Transfered is cleared. The
                    ' isnull(de,'')<>'Y' filter makes a repeated delete touch nothing. The time
                    ' has no zero padding, so 9:05:03 is stored as 9:5:3. StrBranchDataTransfer11
                    ' sits ahead of Transfered in the SET list, so it must be empty or end with a
                    ' comma.
                    bcmd.CommandText = "update NonTaged set " & _
                                                 StrBranchDataTransfer11 & _
                                                  "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & _
                                                  "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " & _
                                                  "where isnull(de,'')<>'Y' " & _
                                                  " and isnull(TagId,'') =@TagId " & _
                                                  "and isnull(RefNo,0)=" & Val(.Item(.Row, "RefNo") & "") & _
                                                  " and isnull(LotNo,0)=" & Val(.Item(.Row, "LotNo") & "") & _
                                                  " and isnull(Branch,0)=" & Val(.Item(.Row, "Branch") & "") & _
                                                  " and isnull(SubCode,0)=" & Val(.Item(.Row, "SubCode") & "") & _
                                                  " and RDate=@RDate " & _
                                                  "and isnull(Flag,'')='RE' and isnull(RecIss,'')='R' "
                    bcmd.ExecuteNonQuery()

                    ' The same keys and filters mark the item's stone rows under the same
                    ' transaction, so both tables are flagged together or neither is.
                    bcmd.CommandText = "update NonTagStone set " & _
                                                 StrBranchDataTransfer11 & _
                                                  "Transfered='',De='Y',DeStaff=" & Val(lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & _
                                                  "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " & _
                                                  "where isnull(de,'')<>'Y' " & _
                                                  " and isnull(TagId,'') =@TagId " & _
                                                  "and isnull(RefNo,0)=" & Val(.Item(.Row, "RefNo") & "") & _
                                                  " and isnull(LotNo,0)=" & Val(.Item(.Row, "LotNo") & "") & _
                                                  " and isnull(Branch,0)=" & Val(.Item(.Row, "Branch") & "") & _
                                                  " and isnull(SubCode,0)=" & Val(.Item(.Row, "SubCode") & "") & _
                                                  " and RDate=@RDate " & _
                                                  "and isnull(Flag,'')='RE' and isnull(RecIss,'')='R' "
                    bcmd.ExecuteNonQuery()

' A successful run also falls through into this label; an empty Err.Description is what marks
' success.
ErrHandler:
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description)
                        If Vflag = 1 Then
                            Ttrans.Rollback()
                            Trans.Rollback()
                        End If
                    Else
                        Trans.Commit()
                        Ttrans.Commit()
                        ' Error trapping is turned off before the refresh calls, so an error there
                        ' cannot jump back into ErrHandler and commit a second time.
                        On Error GoTo 0
                        CmdAdd_Click(CmdAdd, SKClick)
                        ' The first lot is selected before the CboLot key handler runs again.
                        If CboLot.Items.Count > 0 Then
                            CboLot.Text = CboLot.Items(0)
                        End If
                        CboLot_KeyDown(CboLot, E1)
                    End If
                    ' Both connections are closed after either a commit or a rollback.
                    If Tcon IsNot Nothing Then Tcon.Close()
                    If Con IsNot Nothing Then Con.Close()
                End If
            End With
        End If
    End Sub

#End Region

End Class
