Imports System.Data.SqlClient
' The layout's header piece (attribute, components) was not with the designer: the attribute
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
End Class
