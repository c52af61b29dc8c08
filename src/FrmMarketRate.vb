' Declares part of a Windows form: a Dispose override that frees the designer's component
' container, plus fields shared across the class.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and only when the designer
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form cleanup still runs if disposing a component
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim StrColumn As String
    Dim StrInsert As String
    Dim Saved As Boolean
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim EntMode As Integer
    Dim b As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim opercode As Double
    Dim upstaff As String
End Class
