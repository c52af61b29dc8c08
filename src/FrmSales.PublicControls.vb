' Declares, for the sales form, a set of labels, text boxes and combo boxes as Public WithEvents
' fields; each stays Nothing until an instance is assigned to it.
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public fields can be reached from outside this assembly, unlike the Friend ones. Renaming or
    ''' removing them can break callers beyond this project.
    ''' </summary>
    Public WithEvents Label103 As System.Windows.Forms.Label
    ''' <summary>
    ''' The order of these declarations sets no layout or tab order on the form, so the numbered
    ''' labels can be reordered here without changing what the user sees.
    ''' </summary>
    Public WithEvents Label104 As System.Windows.Forms.Label
    Public WithEvents Label105 As System.Windows.Forms.Label
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents TextBox6 As System.Windows.Forms.TextBox
    Public WithEvents TextBox7 As System.Windows.Forms.TextBox
    Public WithEvents Label95 As System.Windows.Forms.Label
    Public WithEvents Label96 As System.Windows.Forms.Label
    Public WithEvents TextBox8 As System.Windows.Forms.TextBox
    Public WithEvents TextBox9 As System.Windows.Forms.TextBox
    Public WithEvents TextBox10 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new ComboBox to it moves any Handles-bound
    ''' handlers from the old instance to the new one, while setting it to Nothing detaches them.
    ''' </summary>
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents TextBox11 As System.Windows.Forms.TextBox
    Public WithEvents TextBox12 As System.Windows.Forms.TextBox
    Public WithEvents TextBox13 As System.Windows.Forms.TextBox
    Public WithEvents TextBox14 As System.Windows.Forms.TextBox
    Public WithEvents TextBox15 As System.Windows.Forms.TextBox
    Public WithEvents TextBox16 As System.Windows.Forms.TextBox
    Public WithEvents Label97 As System.Windows.Forms.Label
    Public WithEvents Label98 As System.Windows.Forms.Label
    Public WithEvents Label99 As System.Windows.Forms.Label
    Public WithEvents Label100 As System.Windows.Forms.Label
    Public WithEvents LblName As System.Windows.Forms.Label
    Public WithEvents Label101 As System.Windows.Forms.Label
    Public WithEvents Label102 As System.Windows.Forms.Label
    Public WithEvents Label106 As System.Windows.Forms.Label
    Public WithEvents Label107 As System.Windows.Forms.Label
    Public WithEvents Label108 As System.Windows.Forms.Label
    ''' <summary>
    ''' Reading this field before a TextBox has been assigned to it throws a NullReferenceException.
    ''' </summary>
    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
End Class
