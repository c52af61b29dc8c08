' Builds the estimate form as an MDI child of MainForm and shows that parent from the constructor.
' Each activation forces a fixed 1250 by 600 normal window, then calls VisibleSep.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
    '----------------Variable Declaration-----------------

    Dim SubProductWiseWastage As Boolean = False
    Dim SalesManCodeGrid As String = ""
    Dim StockDate As String = ""
    Dim PlusDate As String = ""
    Dim Messages As String = ""
    Dim CoinAmt As Double = 0
    Dim r As Integer = 0

    Dim Methods As String = ""
    Dim FormStarted As Boolean = False

#Region "Form Activated"
    ''' <summary>
    ''' This runs on every activation, so any size the user gives the window is undone whenever it
    ''' regains focus.
    ''' </summary>
    Private Sub FrmEstimate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
#End Region

#Region "Form Constructor"
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
#End Region
End Class
