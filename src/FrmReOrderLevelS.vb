' Declares the controls of a Windows form: two C1FlexGrid grids, three list views, a filter check
' box, text boxes and labels. It also declares form-level fields, including SQL command, reader
' and transaction objects, that the form's other members share. Dispose releases the component
' container before the base form cleans up.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmReOrderLevelS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on explicit disposal, not finalization, and only when
            ' it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base form's cleanup run even if releasing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtToWt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LstProductGroup As System.Windows.Forms.ListView
    Friend WithEvents LstSubProduct As System.Windows.Forms.ListView
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRange As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Unlike the other fields, g is Public, so code outside the form can read or set it.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim cuspurity As Double
    Dim procode As String
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS, MAINS As SqlTransaction
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    Dim rss As SqlDataReader
End Class
